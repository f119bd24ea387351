' Stand-in for the RentaRio flat controls (FlatComboBox, FlatButton, FlatComboBoxItem),
' also offered under the namespace MuddyBoots (classes there hand on to these).
' FlatComboBox is a WinForms ComboBox whose items are FlatComboBoxItem; ID is the selected item's ID.
Imports System.Drawing
Imports System.Windows.Forms

Namespace RentaRio

    ''' <summary>One entry of a FlatComboBox: the shown text, up to three more columns and an ID.</summary>
    Public Class FlatComboBoxItem
        Public Property Text As String
        Public Property Col2 As String
        Public Property Col3 As String
        Public Property Col4 As String
        Public Property ID As Integer

        Public Sub New(ByVal text As String, Optional ByVal col2 As String = "", Optional ByVal col3 As String = "", Optional ByVal col4 As String = "", Optional ByVal id As Integer = 0)
            Me.Text = text : Me.Col2 = col2 : Me.Col3 = col3 : Me.Col4 = col4 : Me.ID = id
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class FlatComboBox
        Inherits ComboBox

        Public Enum BorderType
            None
            [Single]
            FixedSingle
            Flat
            Flat3D
            Flat_3D
            FourBorders
            InputBase
            Sunken
            [System]
        End Enum

        Public Enum ComboDataSource
            None
            Normal
            Regular
            Standard
            Manual
            ManualAdd
            ManuallyAdded
            Items
            Config
            User
            DataBase
            DataSource
            KeepOriginalDataSource
            IntegerType
            SQL
            SQLServer
            StoredProcedure
        End Enum

        Public Enum CustomDropDownStyle
            DropDown
            Simple
            Standard
            Custom
            ComboList
            DropDownList
            _DropDownList
            CustomDropDownList
            List
            ColumnSelect
        End Enum

        Private mStyle As CustomDropDownStyle = CustomDropDownStyle.DropDown

        Public Property BorderStyle As BorderType = BorderType.Flat
        Public Property CharacterCasing As CharacterCasing = CharacterCasing.Normal
        ''' <summary>How many item columns (Text, Col2, Col3, Col4) the list shows.</summary>
        Public Property ColumnNum As Integer = 1
        ''' <summary>Column widths in pixels, separated by ";" or ",".</summary>
        Public Property ColumnWidth As String = ""
        Public Property DropDownArrowBackColor As Color
        Public Property DropDownBackColor As Color = SystemColors.Window
        Public Property DropDownForeColor As Color = SystemColors.WindowText
        Public Property GridLineColor As Color = Color.LightGray
        Public Property GridLineHorizontal As Boolean
        Public Property GridLineVertical As Boolean
        Public Property HighlightBorderColor As Color
        Public Property HighlightBorderOnMouseEvents As Boolean
        ''' <summary>True: on leaving, text that matches no item goes back to the selected item's text.</summary>
        Public Property LimitToList As Boolean
        Public Property LoadingType As ComboDataSource = ComboDataSource.Normal
        Public Property ManagingFastMouseMoving As Boolean
        Public Property ManagingFastMouseMovingInterval As Integer
        Public Property NormalBorderColor As Color

        ''' <summary>The list styles show a fixed list; the others also take typed text.</summary>
        Public Shadows Property DropDownStyle As CustomDropDownStyle
            Get
                Return mStyle
            End Get
            Set(ByVal value As CustomDropDownStyle)
                mStyle = value
                Select Case value
                    Case CustomDropDownStyle.DropDown, CustomDropDownStyle.Simple, CustomDropDownStyle.Standard, CustomDropDownStyle.Custom
                        MyBase.DropDownStyle = ComboBoxStyle.DropDown
                    Case Else
                        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
                End Select
            End Set
        End Property

        ''' <summary>ID of the selected FlatComboBoxItem; 0 when nothing is selected.</summary>
        Public ReadOnly Property ID As Integer
            Get
                Dim item As FlatComboBoxItem = TryCast(SelectedItem, FlatComboBoxItem)
                If item Is Nothing Then Return 0
                Return item.ID
            End Get
        End Property

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Items.Count Then
                Dim item As FlatComboBoxItem = TryCast(Items(e.Index), FlatComboBoxItem)
                Dim cols As String() = {GetItemText(Items(e.Index))}
                If item IsNot Nothing Then cols = {item.Text, item.Col2, item.Col3, item.Col4}
                Dim widths As String() = ColumnWidth.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim x As Integer = e.Bounds.X
                Using brush As New SolidBrush(e.ForeColor)
                    For i As Integer = 0 To Math.Max(1, Math.Min(ColumnNum, 4)) - 1
                        Dim w As Integer = e.Bounds.Right - x
                        If i < widths.Length AndAlso i < ColumnNum - 1 Then Integer.TryParse(widths(i).Trim, w)
                        e.Graphics.DrawString(cols(i), e.Font, brush, New RectangleF(x, e.Bounds.Y, w, e.Bounds.Height))
                        x += w
                    Next
                End Using
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If LimitToList AndAlso MyBase.DropDownStyle <> ComboBoxStyle.DropDownList AndAlso FindStringExact(Text) < 0 Then
                If SelectedItem Is Nothing Then Text = "" Else Text = GetItemText(SelectedItem)
            End If
            MyBase.OnLeave(e)
        End Sub
    End Class

    Public Class FlatButton
        Inherits Button

        ''' <summary>Draws the button flat with a one-pixel border of this colour.</summary>
        Public Property BorderColor As Color
            Get
                Return FlatAppearance.BorderColor
            End Get
            Set(ByVal value As Color)
                FlatStyle = FlatStyle.Flat
                FlatAppearance.BorderColor = value
            End Set
        End Property

        ''' <summary>Mono draws a caption 4 pixels inside the button and none that is higher than what is left; a low flat button shows it centred on its whole face.</summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ClientSize.Height - Padding.Vertical - 8 < TextRenderer.MeasureText(Text, Font).Height Then
                TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub
    End Class

End Namespace

Namespace MuddyBoots

    Public Class FlatComboBoxItem
        Inherits RentaRio.FlatComboBoxItem

        Public Sub New(ByVal text As String, Optional ByVal col2 As String = "", Optional ByVal col3 As String = "", Optional ByVal col4 As String = "", Optional ByVal id As Integer = 0)
            MyBase.New(text, col2, col3, col4, id)
        End Sub
    End Class

    Public Class FlatComboBox
        Inherits RentaRio.FlatComboBox
    End Class

    Public Class FlatButton
        Inherits RentaRio.FlatButton
    End Class

End Namespace
