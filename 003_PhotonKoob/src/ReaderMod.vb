' Holds the reader's shared, module-wide state: parameter and primary-data dictionaries, pages
' sorted by integer key, temp image paths under the local application data folder, and SQLite
' connection objects. It also offers an incrementing integer ID counter and a critical message box
' for exceptions. Win32 calls set an edit control's left or right margin and lock window redraw.
Imports Photon.Koob.ReaderMod
Imports System.Data.SQLite
Imports System.Security.Cryptography

Module ReaderMod

    Public ParameterList As New Dictionary(Of KoobEnums.Parameters, Parameter)
    Public Primary As New Dictionary(Of KoobEnums.PrimaryData, String)
    Public PageList As New SortedList(Of Integer, Page)
    Public TEMP_IMAGEDIR As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Photonic\Koober\temp"
    Public TEMP_IMAGELOC As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Photonic\Koober\temp1.png"
    Public TEMP_IMAGEPREFIX As String
    Public KOOB_DIR = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

    Public Sub DE(ByVal ex As System.Exception)
        MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Sub

    Private uniqueID As Integer = 1
    ''' <summary>
    ''' The counter is incremented before it is returned, so the first call gives 2, then 3, and so
    ''' on. It restarts each time the program runs.
    ''' </summary>
    Public Function GETUNIQUEID() As Integer
        uniqueID += 1
        Return uniqueID
    End Function

    Public Enum MarginType As Integer
        Left = 0
        Right = 1
    End Enum

    Private Const EC_LEFTMARGIN As Integer = 1
    Private Const EC_RIGHTMARGIN As Integer = 2
    Private Const EC_USEFONTINFO As Long = 65535
    Private Const EM_SETMARGINS As Long = &HD3
    Private Const EM_GETMARGINS As Long = &HD4
    Private Declare Function SendMessageLong Lib "user32" _
    Alias "SendMessageA" (ByVal hwnd As IntPtr, _
        ByVal wMsg As Integer, ByVal wParam As Integer, _
        ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' EM_SETMARGINS changes only the margin flagged in wParam; the other margin keeps its width.
    ''' lParam's low word is the left width and its high word the right width.
    ''' </summary>
    Public Sub SetMargin(ByVal martype As MarginType, ByVal handle As IntPtr, ByVal marginamt As Integer)
        Select Case martype
            Case MarginType.Left
                ' The left width goes into lParam's low word unshifted.
                SendMessageLong(handle, EM_SETMARGINS, EC_LEFTMARGIN, marginamt)
            Case MarginType.Right
                ' The right width is shifted into the high word. For example, 10 becomes 655360
                ' (10 × 65536).
                SendMessageLong(handle, EM_SETMARGINS, EC_RIGHTMARGIN, marginamt << 16)
        End Select
    End Sub

    ''' <summary>
    ''' Version=3 selects SQLite database format 3 in this System.Data.SQLite connection string.
    ''' </summary>
    Public Const ConnString As String = "Data Source=#FPATH#;Version=3;"
    Public Const forDBversion As String = "0.1"
    Public cnRdr As SQLiteConnection, drRdr As SQLiteDataReader, cmRdr As SQLiteCommand
    Public KOOBSDIR As String
    Friend Declare Function LockWindowUpdate Lib "user32.dll" (ByVal hWndLock As IntPtr) As Boolean

End Module
