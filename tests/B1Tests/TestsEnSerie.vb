' Sous Mono, les fenêtres WinForms ouvertes en même temps par deux classes de tests se bloquent :
' toutes les classes de tests tournent donc en série.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
