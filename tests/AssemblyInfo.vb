' The program keeps its state in Shared fields and default form instances, so tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
