' Test-run settings: the window tests share one Windows Forms runtime, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
