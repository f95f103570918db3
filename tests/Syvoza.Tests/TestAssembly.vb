' The screens under test share one WinForms message loop and display: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
