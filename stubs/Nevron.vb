' Stand-in for the Nevron UI control suite (Nevron and Nevron.UI.WinForm.Controls), which is not to
' be had here. Each control derives from its Windows Forms counterpart; the property bags that the
' designers set keep their values. Only the members the project uses are here.
Namespace Nevron
    Public Class NLicense
        Public ReadOnly Property Key As String

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class NLicenseManager
        Public Shared ReadOnly Property Instance As New NLicenseManager
        Public Property License As NLicense
        Public Property LockLicense As Boolean

        Public Sub SetLicense(ByVal license As NLicense)
            Me.License = license
        End Sub
    End Class
End Namespace

Namespace Nevron.UI.WinForm.Controls
    Public Enum ColorScheme
        [Default]
        Classic2007
        Office2007Black
        Silver
        VistaBlue
        WindowsVista
    End Enum

    Public Enum PaletteInheritance
        Inherit
        Copy
    End Enum

    Public Enum ProgressBarStyle
        Continuous
        Segmented
    End Enum

    Public Class NPalette
        ''' <summary>
        ''' Scheme and Control are only stored and no control here paints with them, while Nevron
        ''' controls draw themselves in the chosen color scheme.
        ''' </summary>
        Public Property Scheme As ColorScheme
        Public Property Control As Color = SystemColors.Control
    End Class

    Public Class NTooltipInfo
        Public Property CaptionText As String
        Public Property InitialDelay As Integer
        Public Property BetweenDelay As Integer
    End Class

    Public Class NButtonProperties
        Public Property ShowFocusRect As Boolean
        Public Property BorderOffset As Integer
        Public Property ImageSize As Size
        Public Property WrapText As Boolean
        ''' <summary>
        ''' CaptionText and the delays are only stored, so no tooltip appears, while a Nevron button
        ''' shows this tooltip on hover.
        ''' </summary>
        Public ReadOnly Property TooltipInfo As New NTooltipInfo
    End Class

    Public Class NListProperties
        Public Property ColumnOnLeft As Boolean
    End Class

    Public Class NButton
        Inherits Button
        Public ReadOnly Property Palette As New NPalette
        Public Property PaletteInheritance As PaletteInheritance
        Public ReadOnly Property ButtonProperties As New NButtonProperties
    End Class

    Public Class NCheckBox
        Inherits CheckBox
        Public ReadOnly Property Palette As New NPalette
        Public Property PaletteInheritance As PaletteInheritance
        Public ReadOnly Property ButtonProperties As New NButtonProperties
    End Class

    Public Class NRadioButton
        Inherits RadioButton
        Public ReadOnly Property Palette As New NPalette
        Public Property PaletteInheritance As PaletteInheritance
        Public ReadOnly Property ButtonProperties As New NButtonProperties
    End Class

    Public Class NTextBox
        Inherits TextBox
        Public ReadOnly Property Palette As New NPalette
        Public Property PaletteInheritance As PaletteInheritance
    End Class

    Public Class NListBoxItem
        Public Property Text As String
        Public Property Tag As Object

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Only the text is kept, and imageIndex, checked, level and size are ignored, while
        ''' Nevron's list item keeps them for drawing.
        ''' </summary>
        Public Sub New(ByVal text As String, ByVal imageIndex As Integer, ByVal checked As Boolean, ByVal level As Integer, ByVal size As Size)
            Me.Text = text
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>
    ''' The items of an NComboBox or NListBox. Plain strings are kept as NListBoxItems, so an item can
    ''' be found by its text and carry a Tag.
    ''' </summary>
    Public Class NListItemCollection
        Private ReadOnly _items As IList

        Friend Sub New(ByVal items As IList)
            _items = items
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                Return _items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal text As String) As NListBoxItem
            Get
                Dim index As Integer = IndexOf(text)
                Return If(index < 0, Nothing, CType(_items(index), NListBoxItem))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function Add(ByVal item As Object) As Integer
            If TypeOf item Is String Then item = New NListBoxItem With {.Text = CStr(item)}
            Return _items.Add(item)
        End Function

        Public Sub AddRange(ByVal items() As Object)
            For Each item As Object In items
                Add(item)
            Next
        End Sub

        Public Sub Clear()
            _items.Clear()
        End Sub

        Public Function IndexOf(ByVal item As Object) As Integer
            For i As Integer = 0 To _items.Count - 1
                If String.Equals(_items(i).ToString(), item.ToString()) Then Return i
            Next
            Return -1
        End Function
    End Class

    Public Class NComboBox
        Inherits ComboBox
        Public ReadOnly Property Palette As New NPalette
        Public Property PaletteInheritance As PaletteInheritance
        Public ReadOnly Property ListProperties As New NListProperties
        Public Shadows ReadOnly Property Items As New NListItemCollection(MyBase.Items)
    End Class

    Public Class NListBox
        Inherits ListBox
        Public ReadOnly Property Palette As New NPalette
        Public Shadows ReadOnly Property Items As New NListItemCollection(MyBase.Items)
    End Class

    Public Class NListView
        Inherits ListView
    End Class

    Public Class NTabControl
        Inherits TabControl
        Public ReadOnly Property Palette As New NPalette
        Public Property HasArrows As Boolean
        Public Property Selectable As Boolean
        Public Property ShowFocusRect As Boolean
        Public Shadows Property Padding As Padding
    End Class

    Public Class NTabPage
        Inherits TabPage
    End Class

    Public Class NProgressBarProperties
        Private ReadOnly _owner As Control
        Private _value As Integer
        Private _maximum As Integer = 100
        Private _text As String

        Friend Sub New(ByVal owner As Control)
            _owner = owner
        End Sub

        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(ByVal value As Integer)
                _value = value
                _owner.Invalidate()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(ByVal value As Integer)
                _maximum = value
                _owner.Invalidate()
            End Set
        End Property

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                _owner.Invalidate()
            End Set
        End Property

        Public Property ShowText As Boolean
        ''' <summary>
        ''' Style and SegmentStep are stored but OnPaint never reads them, so a Segmented bar draws
        ''' as one continuous fill, unlike Nevron's segmented bar.
        ''' </summary>
        Public Property SegmentStep As Integer
        Public Property Style As ProgressBarStyle
    End Class

    ''' <summary>
    ''' Draws a bar filled to Value of Maximum, with Properties.Text over it.
    ''' </summary>
    Public Class NProgressBar
        Inherits Control
        Public ReadOnly Property Palette As New NPalette
        Public ReadOnly Property Properties As NProgressBarProperties

        Public Sub New()
            Properties = New NProgressBarProperties(Me)
            DoubleBuffered = True
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim bounds As Rectangle = ClientRectangle
            e.Graphics.FillRectangle(SystemBrushes.Control, bounds)
            If Properties.Maximum > 0 Then
                Dim filled As Integer = CInt(bounds.Width * Math.Min(Math.Max(Properties.Value, 0), Properties.Maximum) / Properties.Maximum)
                e.Graphics.FillRectangle(Brushes.LightGreen, 0, 0, filled, bounds.Height)
            End If
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, bounds.Width - 1, bounds.Height - 1)
            If Properties.ShowText Then
                TextRenderer.DrawText(e.Graphics, Properties.Text, Font, bounds, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub
    End Class
End Namespace
