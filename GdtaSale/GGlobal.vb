Option Strict Off
Option Explicit On

''' <summary>
''' The library's shared objects, handed on from the libraries: the client and data objects, the
''' one error object, the history log and the trace, both written to log files beside the program.
''' The host initialises the libraries (GD.Init, GGC.Init) before calling person2Client.
''' </summary>
Module GGlobal
    Friend GGC As GGCLient.GGCLib = GGCLient.GGCGlobal.GGC
    Friend GD As GData.GDLib = GData.GDGlobal.GD
    Friend [Error] As GBasic.GError = GBasic.GError.Current
    Friend HistoryLog As New GBasicCS.GTrace("GHistory.log")
    Friend trace As GBasicCS.GTrace = GBasicCS.GTrace.Trace
End Module
