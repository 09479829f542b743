''' <summary>
''' Handler type of frmLSPEngine.DoneProcessing (the event that tells a host the engine form has
''' finished with its jobs).
''' </summary>
Public Delegate Sub DoneProcessingEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
