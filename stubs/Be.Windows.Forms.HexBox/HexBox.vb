' Stand-in for the Be.Windows.Forms.HexBox control library, which no registry here serves.
' Shows the bytes of its ByteProvider read-only, 16 to a line: the offset when LineInfoVisible, the
' bytes in hex, and the characters when StringViewVisible (a dot for an unprintable byte).
Public Class HexBox
    Inherits Control

    Private Const BytesPerLine As Integer = 16
    Private ReadOnly scrollBar As New VScrollBar()
    Private provider As DynamicFileByteProvider

    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
        BackColor = SystemColors.Window
        scrollBar.Dock = DockStyle.Right
        AddHandler scrollBar.ValueChanged, Sub() Invalidate()
        Controls.Add(scrollBar)
    End Sub

    ' Lines always hold 16 bytes here, whatever the value.
    Public Property UseFixedBytesPerLine As Boolean

    ' There is no selection here, so the colour is kept but not drawn.
    Public Property ShadowSelectionColor As Color

    Public Property LineInfoVisible As Boolean

    Public Property StringViewVisible As Boolean

    Public Property VScrollBarVisible As Boolean

    Public Property ByteProvider As DynamicFileByteProvider
        Get
            Return provider
        End Get
        Set(value As DynamicFileByteProvider)
            provider = value
            scrollBar.Value = 0
            UpdateScrollBar()
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        UpdateScrollBar()
    End Sub

    Private Sub UpdateScrollBar()
        Dim lineCount As Integer = If(provider Is Nothing, 0, (provider.Bytes.Length + BytesPerLine - 1) \ BytesPerLine)
        scrollBar.LargeChange = Math.Max(1, ClientSize.Height \ Font.Height)
        scrollBar.Maximum = Math.Max(0, lineCount - 1)
        scrollBar.Visible = VScrollBarVisible
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If provider Is Nothing Then Exit Sub
        Using brush As New SolidBrush(ForeColor)
            For row As Integer = 0 To ClientSize.Height \ Font.Height
                Dim offset As Integer = (scrollBar.Value + row) * BytesPerLine
                If offset >= provider.Bytes.Length Then Exit For
                e.Graphics.DrawString(FormatLine(offset), Font, brush, 4, row * Font.Height)
            Next
        End Using
    End Sub

    Private Function FormatLine(offset As Integer) As String
        Dim hex As New StringBuilder()
        Dim chars As New StringBuilder()
        For i As Integer = offset To Math.Min(offset + BytesPerLine, provider.Bytes.Length) - 1
            Dim b As Byte = provider.Bytes(i)
            hex.Append(b.ToString("X2")).Append(" "c)
            chars.Append(If(b >= 32 AndAlso b < 127, ChrW(b), "."c))
        Next
        Dim line As String = hex.ToString().PadRight(BytesPerLine * 3)
        If LineInfoVisible Then line = offset.ToString("X8") & "  " & line
        If StringViewVisible Then line &= " " & chars.ToString()
        Return line
    End Function
End Class
