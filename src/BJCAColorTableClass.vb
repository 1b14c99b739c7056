' The colour shown for each strategy code.

''' <summary>
''' C(code) is the colour of strategy code code (0 to NumStrats - 1, see BJCAGlobalsClass).
''' </summary>
<Serializable()> Public Class BJCAColorTableClass

    Public C() As Color = {Color.White, Color.Yellow, Color.LightGreen, Color.PaleGreen, Color.LightSalmon, _
        Color.Plum, Color.Thistle, _
        Color.DeepSkyBlue, Color.LightSkyBlue, Color.Aquamarine, Color.LightSteelBlue, Color.MediumPurple, _
        Color.Khaki, Color.DarkSeaGreen, Color.RosyBrown, Color.Orchid, Color.CadetBlue}

End Class
