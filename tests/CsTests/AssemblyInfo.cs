// Windows Forms under Mono: one test at a time.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]
