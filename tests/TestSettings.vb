Imports Xunit

' The program keeps its App, forms and devices in shared fields, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
