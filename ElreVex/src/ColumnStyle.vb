' A DataGrid text column that draws its own cells. It fills each cell's background, using a
' per-row color from a sibling "<MappingName>_Color" field when one is present. It then draws the
' text with a font whose style may come from the row's "FontStyle" field. Font size and text color
' are fixed at construction. The font family and text brush live as long as the column and are
' released in Dispose. Edit is overridden with an empty body.
Imports HelperLibrary

''' <summary>
''' Modify datagrid column style to customize header and data cell
''' </summary>
Public Class ColumnStyle
    Inherits DataGridTextBoxColumn

    'data members
    Private _fontFamily As FontFamily = FontFamily.GenericSansSerif
    Private _fontSize As Integer = 10
    ''' <summary>
    ''' Built once in the constructor from the text color and reused for every cell Paint draws.
    ''' </summary>
    Private _foreBrush As SolidBrush
    Private _foreColor As Color = Color.Black

    'constructor
    Sub New(ByVal fontSize As Integer, ByVal foreColor As Color)
        _fontSize = fontSize
        _foreColor = foreColor
        _foreBrush = New SolidBrush(_foreColor)
    End Sub

    ''' <summary>
    ''' Releases the column-lifetime font family and brush, setting each to Nothing so a repeated
    ''' call skips them.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not _fontFamily Is Nothing Then
            _fontFamily.Dispose()
            _fontFamily = Nothing
        End If
        If Not _foreBrush Is Nothing Then
            _foreBrush.Dispose()
            _foreBrush = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' General property accessor
    ''' </summary>
    ''' <value>Font size</value>
    ''' <returns>fontSize</returns>
    Public ReadOnly Property FontSize() As Integer
        Get
            Return _fontSize
        End Get
    End Property

    ''' <summary>
    ''' General property accessor
    ''' </summary>
    ''' <returns>Color</returns>
    Public ReadOnly Property ForeColor() As Color
        Get
            Return _foreColor
        End Get
    End Property

    ''' <summary>
    ''' Overriden but no needed specifically
    ''' </summary>
    Protected Overrides Sub Edit(ByVal Source As CurrencyManager, ByVal Rownum As Integer, ByVal Bounds As Rectangle, ByVal [ReadOnly] As Boolean, ByVal InstantText As String, ByVal CellIsVisible As Boolean)
        'nothing is required
    End Sub

    ''' <summary>
    ''' Overriden to customize
    ''' </summary>
    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal Bounds As Rectangle, ByVal Source As CurrencyManager, ByVal RowNum As Integer, ByVal BackBrush As Brush, ByVal ForeBrush As Brush, ByVal AlignToRight As Boolean)
        'We'll let the graphics objects be "tracked" so that we can dispose them
        Dim myPickyDisposer As New List(Of IDisposable)
        ' The cell value is read once, before any styling is applied.
        Dim value As String = GetColumnValueAtRow(Source, RowNum).ToString

        'backup brush
        Dim oldBackBrush As Brush = BackBrush
        ' For example, a MappingName of "Price" looks for a row field named "Price_Color".
        Dim colorColumnName As String = String.Format("{0}_Color", MappingName)

        Try
            Dim font As Font

            ' This assumes each list item is a DataRowView; the color field is checked row by row.
            If DirectCast(Source.List(RowNum), DataRowView).Row.Table.Columns.Contains(colorColumnName) Then
                Dim columnColor As Color = _
                    ExtendedGraphics.ParseColor( _
                        DirectCast(Source.List(RowNum), DataRowView).Row(colorColumnName).ToString, _
                        Color.Empty)

                ' When no usable color is parsed from that field, the brush the grid passed in is
                ' kept for the fill.
                If Not columnColor.IsEmpty Then
                    BackBrush = New SolidBrush(columnColor)
                    myPickyDisposer.Add(BackBrush)
                End If
            End If

            g.FillRectangle(BackBrush, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height)

            ' A regular-style font is created first, then replaced below if the row has a
            ' FontStyle field. Both fonts are tracked so each one is disposed.
            font = New Font(_fontFamily, _fontSize, FontStyle.Regular)
            myPickyDisposer.Add(font)

            If DirectCast(Source.List(RowNum), DataRowView).Row.Table.Columns.Contains("FontStyle") Then
                Dim fontStyleText As String = DirectCast(Source.List(RowNum), DataRowView).Row.Item("FontStyle").ToString

                Dim myFontStyle As FontStyle
                ' Matching is case-sensitive, so "bold" or any unknown text falls back to Regular.
                Select Case fontStyleText

                    Case "Bold"
                        myFontStyle = FontStyle.Bold

                    Case "Italic"
                        myFontStyle = FontStyle.Italic

                    Case "Regular"
                        myFontStyle = FontStyle.Regular

                    Case "Strikeout"
                        myFontStyle = FontStyle.Strikeout

                    Case "Underline"
                        myFontStyle = FontStyle.Underline

                    Case Else
                        myFontStyle = FontStyle.Regular
                End Select

                font = New Font(_fontFamily, _fontSize, myFontStyle)
                myPickyDisposer.Add(font)
            End If

            ' Any casing of the literal text "null" is shown as an empty cell.
            If value.ToLower = "null" Then value = String.Empty
            ' Text is drawn at the cell's top-left with the column's own brush; the ForeBrush and
            ' AlignToRight arguments are not used.
            g.DrawString(value, font, _foreBrush, Bounds.X, Bounds.Y)
        Finally
            BackBrush = oldBackBrush
            ' Runs even if drawing throws, so the per-cell fonts and background brush are always
            ' released.
            For Each thing As IDisposable In myPickyDisposer
                thing.Dispose()
            Next
            myPickyDisposer.Clear()
            myPickyDisposer = Nothing
        End Try

    End Sub

End Class
