' Stand-in for DevExpress.Utils, DevExpress.Utils.Drawing, DevExpress.Utils.Paint, DevExpress.LookAndFeel,
' DevExpress.Data and DevExpress.XtraEditors (with .Controls and .Repository): only the members the program
' calls, written from its callers. The grid that uses them is in XtraGrid.vb, ColumnView.vb and GridView.vb.

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

    ''' <summary>Colours, font and text layout of one grid element; a change tells the owning view.</summary>
    Public Class AppearanceObject
        Private mBackColor, mBackColor2, mBorderColor, mForeColor As Color
        Private mFont As Font
        Private ReadOnly mOptions As AppearanceOptions
        Private ReadOnly mTextOptions As TextOptions
        Friend Changed As Action

        Public Sub New()
            mOptions = New AppearanceOptions(Me)
            mTextOptions = New TextOptions(Me)
        End Sub

        Private Shared mDefaultFont As Font

        ''' <summary>The font of every appearance that has none of its own.</summary>
        Public Shared Property DefaultFont As Font
            Get
                Return If(mDefaultFont, Control.DefaultFont)
            End Get
            Set(value As Font)
                mDefaultFont = value
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return mBackColor
            End Get
            Set(value As Color)
                mBackColor = value : mOptions.UseBackColor = Not value.IsEmpty
            End Set
        End Property

        Public Property BackColor2 As Color
            Get
                Return mBackColor2
            End Get
            Set(value As Color)
                mBackColor2 = value : OnChanged()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return mBorderColor
            End Get
            Set(value As Color)
                mBorderColor = value : mOptions.UseBorderColor = Not value.IsEmpty
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return mForeColor
            End Get
            Set(value As Color)
                mForeColor = value : mOptions.UseForeColor = Not value.IsEmpty
            End Set
        End Property

        ''' <summary>The font set, or the default font when none is.</summary>
        Public Property Font As Font
            Get
                Return If(mFont, DefaultFont)
            End Get
            Set(value As Font)
                mFont = value : mOptions.UseFont = value IsNot Nothing
            End Set
        End Property

        Public ReadOnly Property Options As AppearanceOptions
            Get
                Return mOptions
            End Get
        End Property

        Public ReadOnly Property TextOptions As TextOptions
            Get
                Return mTextOptions
            End Get
        End Property

        Friend Sub OnChanged()
            If Changed IsNot Nothing Then Changed()
        End Sub

        ''' <summary>A detached copy (for the custom-draw event arguments).</summary>
        Friend Function Clone() As AppearanceObject
            Dim a As New AppearanceObject
            a.mBackColor = mBackColor : a.mBackColor2 = mBackColor2 : a.mBorderColor = mBorderColor
            a.mForeColor = mForeColor : a.mFont = mFont
            a.mOptions.CopyFrom(mOptions)
            a.mTextOptions.CopyFrom(mTextOptions)
            Return a
        End Function
    End Class

    Public Class AppearanceOptions
        Private ReadOnly mOwner As AppearanceObject
        Private mBack, mFore, mBorder, mFont, mText As Boolean

        Friend Sub New(owner As AppearanceObject)
            mOwner = owner
        End Sub

        Public Property UseBackColor As Boolean
            Get
                Return mBack
            End Get
            Set(value As Boolean)
                mBack = value : mOwner.OnChanged()
            End Set
        End Property

        Public Property UseForeColor As Boolean
            Get
                Return mFore
            End Get
            Set(value As Boolean)
                mFore = value : mOwner.OnChanged()
            End Set
        End Property

        Public Property UseBorderColor As Boolean
            Get
                Return mBorder
            End Get
            Set(value As Boolean)
                mBorder = value : mOwner.OnChanged()
            End Set
        End Property

        Public Property UseFont As Boolean
            Get
                Return mFont
            End Get
            Set(value As Boolean)
                mFont = value : mOwner.OnChanged()
            End Set
        End Property

        Public Property UseTextOptions As Boolean
            Get
                Return mText
            End Get
            Set(value As Boolean)
                mText = value : mOwner.OnChanged()
            End Set
        End Property

        Friend Sub CopyFrom(o As AppearanceOptions)
            mBack = o.mBack : mFore = o.mFore : mBorder = o.mBorder : mFont = o.mFont : mText = o.mText
        End Sub
    End Class

    Public Class TextOptions
        Private ReadOnly mOwner As AppearanceObject
        Private mH As HorzAlignment
        Private mV As VertAlignment
        Private mWrap As WordWrap

        Friend Sub New(owner As AppearanceObject)
            mOwner = owner
        End Sub

        Public Property HAlignment As HorzAlignment
            Get
                Return mH
            End Get
            Set(value As HorzAlignment)
                mH = value : mOwner.Options.UseTextOptions = True
            End Set
        End Property

        Public Property VAlignment As VertAlignment
            Get
                Return mV
            End Get
            Set(value As VertAlignment)
                mV = value : mOwner.Options.UseTextOptions = True
            End Set
        End Property

        Public Property WordWrap As WordWrap
            Get
                Return mWrap
            End Get
            Set(value As WordWrap)
                mWrap = value : mOwner.Options.UseTextOptions = True
            End Set
        End Property

        Friend Sub CopyFrom(o As TextOptions)
            mH = o.mH : mV = o.mV : mWrap = o.mWrap
        End Sub
    End Class

    ''' <summary>Display format of a column: FormatString is a .NET format ("dd/MM/yyyy" or "{0:N0}").</summary>
    Public Class FormatInfo
        Friend Changed As Action
        Private mFormatString As String = ""
        Private mFormatType As FormatType

        Public Property FormatString As String
            Get
                Return mFormatString
            End Get
            Set(value As String)
                mFormatString = If(value, "")
                If mFormatType = FormatType.None AndAlso mFormatString <> "" Then mFormatType = FormatType.Custom
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property

        Public Property FormatType As FormatType
            Get
                Return mFormatType
            End Get
            Set(value As FormatType)
                mFormatType = value
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property

        ''' <summary>The value as text in this format (DBNull and Nothing give "").</summary>
        Friend Function Format(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If mFormatString = "" OrElse mFormatType = FormatType.None Then Return value.ToString()
            Try
                If mFormatString.Contains("{0") Then Return String.Format(mFormatString, value)
                If TypeOf value Is IFormattable Then Return CType(value, IFormattable).ToString(mFormatString, Nothing)
            Catch ex As FormatException
            End Try
            Return value.ToString()
        End Function
    End Class

    Public Class ImageCollection
        Private ReadOnly mImages As New List(Of Image)

        Public Property ImageSize As Size = New Size(16, 16)

        Public ReadOnly Property Images As List(Of Image)
            Get
                Return mImages
            End Get
        End Property

        ''' <summary>Adds the image scaled to ImageSize.</summary>
        Public Sub AddImage(image As Image)
            If image Is Nothing Then mImages.Add(Nothing) : Return
            mImages.Add(New Bitmap(image, ImageSize))
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Drawing

    ''' <summary>Wraps the Graphics of one paint.</summary>
    Public Class GraphicsCache
        Public Sub New(g As Graphics)
            Graphics = g
        End Sub

        ''' <summary>
        ''' Only the wrapped Graphics is offered here, whereas DevExpress's GraphicsCache also has
        ''' drawing helpers and cached pens, brushes and fonts that a handler cannot call in this
        ''' stub.
        ''' </summary>
        Public ReadOnly Property Graphics As Graphics
    End Class

    ''' <summary>What one painter draws: its bounds, its appearance and the text.</summary>
    Public Class ObjectInfoArgs
        Public Property Bounds As Rectangle
        Friend Appearance As AppearanceObject
        Friend Text As String = ""
    End Class

    ''' <summary>The sort glyph inside a column header.</summary>
    Public Class SortedShapeObjectInfoArgs : Inherits ObjectInfoArgs
        Friend Ascending As Boolean = True
    End Class

    Public Class DrawElementInfo
        Public Sub New(elementInfo As ObjectInfoArgs)
            Me.ElementInfo = elementInfo
        End Sub

        Public Property ElementInfo As ObjectInfoArgs
    End Class

    Public Class DrawElementInfoCollection : Inherits System.Collections.ObjectModel.Collection(Of DrawElementInfo)
    End Class

    ''' <summary>A column header: the parts drawn inside it (the sort glyph among them).</summary>
    Public Class HeaderObjectInfoArgs : Inherits ObjectInfoArgs
        Public ReadOnly Property InnerElements As New DrawElementInfoCollection
    End Class

    ''' <summary>Draws an element (a panel: background, raised border and text) from its info.</summary>
    Public Class ObjectPainter
        Public Overridable Sub DrawObject(cache As GraphicsCache, info As ObjectInfoArgs)
            Dim a As AppearanceObject = If(info.Appearance, New AppearanceObject)
            Dim g As Graphics = cache.Graphics
            Using b As New SolidBrush(If(a.Options.UseBackColor, a.BackColor, SystemColors.Control))
                g.FillRectangle(b, info.Bounds)
            End Using
            TextRenderer.DrawText(g, info.Text, a.Font, info.Bounds, If(a.Options.UseForeColor, a.ForeColor, SystemColors.ControlText),
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
        End Sub

        Public Shared Sub DrawObject(cache As GraphicsCache, painter As ObjectPainter, info As ObjectInfoArgs)
            If painter IsNot Nothing AndAlso info IsNot Nothing Then painter.DrawObject(cache, info)
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Paint

    ''' <summary>
    ''' The painter of focus rectangles. The grid draws every focus frame through the private shared
    ''' instance "graphics", which the program replaces by reflection with a subclass.
    ''' </summary>
    Public Class XPaint
        Private Shared graphics As XPaint = New XPaint

        Friend Shared ReadOnly Property Current As XPaint
            Get
                Return graphics
            End Get
        End Property

        Public Function CanDraw(r As Rectangle) As Boolean
            Return r.Width > 0 AndAlso r.Height > 0
        End Function

        Public Overridable Sub DrawFocusRectangle(g As System.Drawing.Graphics, r As Rectangle, foreColor As Color, backColor As Color)
            If CanDraw(r) Then ControlPaint.DrawFocusRectangle(g, r, foreColor, backColor)
        End Sub
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        WindowsXP
        Skin
    End Enum

    ''' <summary>Skin settings; kept only (the stand-in draws in the system style).</summary>
    Public Class UserLookAndFeel
        Public Property SkinName As String = "DevExpress Style"
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Public Property UseWindowsXPTheme As Boolean
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class

End Namespace

Namespace DevExpress.Data

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    ''' <summary>
    ''' These arguments carry no data in this stub, unlike DevExpress, where they report the Action
    ''' and ControllerRow of the change.
    ''' </summary>
    Public Class SelectionChangedEventArgs : Inherits EventArgs
    End Class

    Public Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)

End Namespace

Namespace DevExpress.XtraEditors

    Public Enum FindMode
        [Default]
        Always
        FindClick
    End Enum

    ''' <summary>The radio-group in-place editor; it lives on the GridControl while a cell is edited.</summary>
    Public Class RadioGroup : Inherits Control
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
        [Default]
    End Enum

    Public Class ImageComboBoxItem
        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description : Me.Value = value : Me.ImageIndex = imageIndex
        End Sub

        Public Property Description As String
        Public Property Value As Object
        Public Property ImageIndex As Integer
    End Class

    Public Class ImageComboBoxItemCollection : Inherits System.Collections.ObjectModel.Collection(Of ImageComboBoxItem)
    End Class

    Public Class RadioGroupItem
        Public Sub New(value As Object, description As String)
            Me.Value = value : Me.Description = description
        End Sub

        Public Property Value As Object
        Public Property Description As String
    End Class

    Public Class RadioGroupItemCollection : Inherits System.Collections.ObjectModel.Collection(Of RadioGroupItem)
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>An in-place editor setting of a column; the grid shows its text for a cell value.</summary>
    Public Class RepositoryItem
        ''' <summary>
        ''' Nothing in this stub raises this event, unlike DevExpress, where it fires when an
        ''' editor's value changes.
        ''' </summary>
        Public Event EditValueChanged As EventHandler

        ''' <summary>The text shown for a value, Nothing to show the value itself.</summary>
        Friend Overridable Function DisplayText(value As Object) As String
            Return Nothing
        End Function

        Friend Shared Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing OrElse IsDBNull(a) OrElse IsDBNull(b) Then Return False
            Return String.Equals(a.ToString(), b.ToString())
        End Function
    End Class

    Public Class RepositoryItemImageComboBox : Inherits RepositoryItem
        Public Property SmallImages As Object
        Public ReadOnly Property Items As New Controls.ImageComboBoxItemCollection
        Public Property GlyphAlignment As DevExpress.Utils.HorzAlignment
        Public Property AutoComplete As Boolean = True
        Public Property HotTrackItems As Boolean = True

        Friend Overrides Function DisplayText(value As Object) As String
            Return Items.Where(Function(i) SameValue(i.Value, value)).Select(Function(i) i.Description).FirstOrDefault()
        End Function
    End Class

    Public Class RepositoryItemRadioGroup : Inherits RepositoryItem
        Public ReadOnly Property Items As New Controls.RadioGroupItemCollection

        Friend Overrides Function DisplayText(value As Object) As String
            Return Items.Where(Function(i) SameValue(i.Value, value)).Select(Function(i) i.Description).FirstOrDefault()
        End Function
    End Class

    Public Class RepositoryItemLookUpEdit : Inherits RepositoryItem
        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
        Public Property NullText As String = "[EditValue is null]"

        Friend Overrides Function DisplayText(value As Object) As String
            Dim t As DataTable = TryCast(DataSource, DataTable)
            ' Only a DataTable data source is looked up here, and any other source shows the raw
            ' value, whereas DevExpress resolves display text from any list it can bind to.
            If t Is Nothing OrElse Not t.Columns.Contains(ValueMember) OrElse Not t.Columns.Contains(DisplayMember) Then Return Nothing
            For Each r As DataRow In t.Rows
                If SameValue(r(ValueMember), value) Then Return r(DisplayMember).ToString()
            Next
            Return NullText
        End Function
    End Class

    Public Class RepositoryItemCollection : Inherits System.Collections.ObjectModel.Collection(Of RepositoryItem)
        ''' <summary>Creates and adds the setting of the named editor.</summary>
        Public Overloads Function Add(editorName As String) As RepositoryItem
            Dim item As RepositoryItem
            Select Case editorName
                Case "ImageComboBoxEdit" : item = New RepositoryItemImageComboBox
                Case "RadioGroup" : item = New RepositoryItemRadioGroup
                Case "LookUpEdit" : item = New RepositoryItemLookUpEdit
                ' Only these three editor names create an item in this stub, and any other name
                ' throws, whereas DevExpress creates an item for any registered editor.
                Case Else : Throw New ArgumentException("Unknown editor: " & editorName)
            End Select
            Add(item)
            Return item
        End Function
    End Class

End Namespace
