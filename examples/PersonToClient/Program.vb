Option Strict Off
Option Explicit On

''' <summary>Turns the contact whose id is given on the command line into a client, on the shipped
''' settings (LocalINI\G7.ini), and prints the client code, its country and the result.</summary>
Module Program
    Function Main(ByVal args() As String) As Integer
        Dim Contact As New GDta.GB2CContact
        Dim Cli As GGCLient.GClient = Nothing
        If args.Length <> 1 Then
            Console.WriteLine("Usage: mono PersonToClient.exe ContactID")
            Return 2
        End If
        If Not (GData.GDGlobal.GD.Init() AndAlso GGCLient.GGCGlobal.GGC.Init(False, "PersonToClient") AndAlso Contact.Load(args(0))) Then
            Console.WriteLine(GBasic.GError.Current.Message.Message)
            Return 1
        End If
        ' The contact's company configuration gives the client's card quantity, as after a sign-in.
        GGCLient.GGCGlobal.GGC.CConfig.Find(Contact.CompanyCode)
        Dim Result As Boolean = GdtaSale.GPersonToClient.person2Client(Contact, Cli, New GBasic.GBDate(Date.Today))
        Console.WriteLine("Client code: " & Cli.Code.Value)
        Console.WriteLine("Country: " & Cli.Country_ListCode.Value)
        Console.WriteLine("Result: " & Result)
        Return If(Result, 0, 1)
    End Function
End Module
