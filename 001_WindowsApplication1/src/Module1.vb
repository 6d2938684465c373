' Holds application-wide state as public module fields (flags, version strings, the current list
' and file names, a shared WebClient and WebBrowser) plus two helpers, a URL reachability probe
' and a text logger. Being module fields without accessors, any code in the project can read or
' change them at any time, and they start from the defaults declared here.
Imports System.Net
Imports System.IO
Imports System.Windows.Forms

Module Module1
    Public EntryExist As Boolean

    Public LetzteGeladeneTransponderliste As String
    Public CHeckCancel As Boolean
    Public EPGOn As Boolean
    Public CustomList As String
    Public GroupAddValue As String
    Public CurrentLoadFile As String
    Public DMSUpload As Boolean
    Public DMSSave As Boolean
    Public LastComboEntry As String
    Public ComboStart As Boolean
    Public ComboDelete As Boolean
    Public CancelExitMultipleList As Boolean
    Public CancelStartMultipleList As Boolean
    Public LoadFromSaveFile As Boolean


    Public VersionsCheck As String = "1203"
    Public VersionsInfo As String = "1.2.0.3"


    Public DVBIPPathFound As Boolean = True
    Public Hardcore As Boolean = False
    Public Commerce As Boolean = True

    Public delete As Boolean = False
    Public Counter As Integer = 1

    Public RefreshListView As Boolean = False
    Public RefreshListView2 As Boolean = False
    Public BetaMode As Boolean = True

    Public AskForSaveChanges = False

    Public ChecBoxreturn As Boolean = False

    Public SetModulationToDVBS As Boolean = False



    Public webClient As New System.Net.WebClient
    Function CheckURL(ByVal URL As String) As Boolean
        Try
            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(URL)
            ' With a 100 ms timeout, any slow server, DNS failure, invalid URL or HTTP error
            ' status raises an exception and yields False.
            request.Timeout = 100
            ' The response is closed at once to release the connection.
            request.GetResponse().Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub Log(ByVal Message As String)

        ' Append mode creates Log.txt beside the executable if needed, and each call opens and
        ' closes it.
        Dim LogWriter As New IO.StreamWriter(Application.StartupPath & "\Log.txt", True)
        LogWriter.Write(Now & ": " & Message & vbNewLine)
        LogWriter.Flush()
        LogWriter.Close()

    End Sub


    Public WebInfo As New WebBrowser
    Public DebugModeTPListsUpdate As Boolean = False


End Module
