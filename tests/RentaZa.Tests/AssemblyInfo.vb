' WinForms and GDI+ under Mono are used from one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
