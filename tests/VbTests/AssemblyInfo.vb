' Windows Forms under Mono: one test at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
