Imports System.Runtime.InteropServices
''' <summary>
''' A RichTextBox whose SelectionAlignment is a TextAlign, so that a paragraph can also be
''' justified. TextAlign's values are the alignments that EM_SETPARAFORMAT takes.
''' </summary>
Friend Class MyRTB
    Inherits System.Windows.Forms.RichTextBox

    Private Const EM_SETPARAFORMAT As Integer = &H447
    Private Const PFM_ALIGNMENT As Integer = &H8

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure PARAFORMAT
        Public cbSize As Integer
        Public dwMask As Integer
        Public wNumbering As Short
        Public wReserved As Short
        Public dxStartIndent As Integer
        Public dxRightIndent As Integer
        Public dxOffset As Integer
        Public wAlignment As Short
        Public cTabCount As Short
        ''' <summary>
        ''' A fixed array of 32 tab stops keeps the marshalled size equal to the native PARAFORMAT
        ''' that cbSize reports.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Public rgxTabs() As Integer
    End Structure

    Private Declare Function SendMessageParaFormat Lib "user32" _
    Alias "SendMessageA" (ByVal hwnd As IntPtr, _
        ByVal wMsg As Integer, ByVal wParam As Integer, _
        ByRef lParam As PARAFORMAT) As Integer

    ''' <summary>
    ''' Holds the last alignment set through this property; the getter returns it rather than asking
    ''' the control, so it does not follow the selection into another paragraph.
    ''' </summary>
    Private _alignment As TextAlign = TextAlign.Left

    Public Shadows Property SelectionAlignment() As TextAlign
        Get
            Return _alignment
        End Get
        Set(ByVal value As TextAlign)
            _alignment = value
            Select Case value
                Case TextAlign.Justify
                    ' Justify has no HorizontalAlignment value, so it goes straight to the control
                    ' as EM_SETPARAFORMAT. cbSize tells the control which PARAFORMAT layout it is
                    ' given, and PFM_ALIGNMENT in dwMask makes it apply only wAlignment.
                    Dim pf As New PARAFORMAT
                    pf.cbSize = Marshal.SizeOf(pf)
                    pf.dwMask = PFM_ALIGNMENT
                    pf.wAlignment = value
                    SendMessageParaFormat(Handle, EM_SETPARAFORMAT, 0, pf)
                Case TextAlign.Right
                    MyBase.SelectionAlignment = HorizontalAlignment.Right
                Case TextAlign.Center
                    MyBase.SelectionAlignment = HorizontalAlignment.Center
                ' Any other value, Left included, sets left alignment through the base property.
                Case Else
                    MyBase.SelectionAlignment = HorizontalAlignment.Left
            End Select
        End Set
    End Property
End Class
