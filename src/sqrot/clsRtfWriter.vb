' Writes formatted text and images into a RichTextBox by keeping the current formatting in one
' RtfInfoRecord and applying it to the box's selection on each append. Callers set the font,
' colour and indent properties first. Append and AppendLine then stamp those values onto the
' selection before inserting text, so a change affects only later appends and not text already
' written. AppendImage inserts a picture as RTF at the same point.
Imports System.Runtime.InteropServices

Namespace sqrot
Class clsRtfWriter

#Region "Properties"

  Private Const DEFAULT_FONT_NAME As String = "Microsoft Sans Serif"
  Private Const DEFAULT_FONT_SIZE As Integer = 8

  Private Structure RtfInfoRecord

    Dim InitializedFlag As Boolean
    Dim FontName As String
    Dim FontSize As Single ' SizeF
    Dim BoldFlag As Boolean
    Dim ItalicFlag As Boolean
    Dim Indent As Integer
    Dim HangingIndent As Integer

    Dim ForeColor As Color
    Dim BackColor As Color

    Dim RichTextBox1 As RichTextBox

  End Structure
  ''' <summary>
  ''' Single record of the formatting used by the next Append. The constructor fills it and the
  ''' property setters change it.
  ''' </summary>
  Private RtfInfoRec As New RtfInfoRecord

  Public Sub New(ByVal RichTextBox1 As RichTextBox)

    Try

      RtfInfoRec.InitializedFlag = True
      RtfInfoRec.FontName = DEFAULT_FONT_NAME
      RtfInfoRec.FontSize = DEFAULT_FONT_SIZE
      RtfInfoRec.BoldFlag = False
      RtfInfoRec.ItalicFlag = False
      RtfInfoRec.Indent = 0
      RtfInfoRec.HangingIndent = 0
      RtfInfoRec.ForeColor = Color.Black
      RtfInfoRec.BackColor = Color.White
      RtfInfoRec.RichTextBox1 = RichTextBox1

    Catch ex As Exception

      ExceptionMessage(ex, "")

    End Try

  End Sub

  Public Property Font() As Font

    Get
      ' Get returns the box's own Font, while Set only updates the stored values, so a value set
      ' here is not read back by Get.
      Return RtfInfoRec.RichTextBox1.Font
    End Get

    Set(ByVal Value As Font)
      RtfInfoRec.FontName = Value.Name
      RtfInfoRec.FontSize = Value.Size
      RtfInfoRec.BoldFlag = Value.Bold
      RtfInfoRec.ItalicFlag = Value.Italic
    End Set

  End Property

  Public Property FontName() As String

    Get
      Return RtfInfoRec.FontName
    End Get

    Set(ByVal Value As String)
      ' Null or empty falls back to the default font name.
      If String.IsNullOrEmpty(Value) Then
        RtfInfoRec.FontName = DEFAULT_FONT_NAME
      Else
        RtfInfoRec.FontName = Value
      End If
    End Set

  End Property

  Public Property FontSize() As Single

    Get
      Return RtfInfoRec.FontSize
    End Get

    Set(ByVal Value As Single)
      RtfInfoRec.FontSize = Value
    End Set

  End Property

  Public Property FontBold() As Boolean

    Get
      Return RtfInfoRec.BoldFlag
    End Get

    Set(ByVal Value As Boolean)
      RtfInfoRec.BoldFlag = Value
    End Set

  End Property

  Public Property FontItalic() As Boolean

    Get
      Return RtfInfoRec.ItalicFlag
    End Get

    Set(ByVal Value As Boolean)
      RtfInfoRec.ItalicFlag = Value
    End Set

  End Property

  Public Property ForeColor() As Color

    Get
      Return RtfInfoRec.ForeColor
    End Get

    Set(ByVal Value As Color)
      RtfInfoRec.ForeColor = Value
    End Set

  End Property

  Public Property BackColor() As Color

    Get
      Return RtfInfoRec.BackColor
    End Get

    Set(ByVal Value As Color)
      RtfInfoRec.BackColor = Value
    End Set

  End Property

  Public Property Indent() As Integer

    Get
      Return RtfInfoRec.Indent
    End Get

    Set(ByVal Value As Integer)
      RtfInfoRec.Indent = Value
    End Set

  End Property

  Public Property HangingIndent() As Integer

    Get
      Return RtfInfoRec.HangingIndent
    End Get

    Set(ByVal Value As Integer)
      RtfInfoRec.HangingIndent = Value
    End Set

  End Property

#End Region

#Region "Functions"

  Public Sub Clear()

    Try
      RtfInfoRec.RichTextBox1.Text = String.Empty
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try

  End Sub

  Public Sub AppendLine(Optional ByVal TextToAppend As String = "", _
                    Optional ByVal OptionMask As Short = 0)

    ' The second call passes mask 0 and text containing vbCrLf, so any bullet the first call
    ' turned on ends with this line.
    Append(TextToAppend, OptionMask)
    Append(vbCrLf, 0)

  End Sub

  Public Sub Append(ByVal TextToAppend As String, _
                    Optional ByVal OptionMask As Short = 0)
    Try

      ' Only a message is shown, and appending continues either way.
      If Not RtfInfoRec.InitializedFlag Then
        MsgBox("RtfInfoRec NOT initialized")
      End If

      Dim EmptyFlag As Boolean = String.IsNullOrEmpty(TextToAppend)
      Dim NewLineFlag As Boolean
      If EmptyFlag Then
        NewLineFlag = False
      Else
        NewLineFlag = TextToAppend.Contains(vbCrLf)
      End If

      With RtfInfoRec.RichTextBox1

        ' Setting the Selection properties before SelectedText gives the inserted text these
        ' formats. The text goes in at the caret or replaces the current selection, so it lands at
        ' the end only when the caret is there.
        .SelectionFont = FontNameSizeBoldItalic(RtfInfoRec.FontName, RtfInfoRec.FontSize, RtfInfoRec.BoldFlag, RtfInfoRec.ItalicFlag)

        ' Bit value 8 of OptionMask turns on bullets; no other bit is read.
        If (OptionMask And 8) <> 0 Then
          .SelectionBullet = True
        End If

        .SelectionIndent = RtfInfoRec.Indent
        .SelectionHangingIndent = RtfInfoRec.HangingIndent

        .SelectionColor = RtfInfoRec.ForeColor
        .SelectionBackColor = RtfInfoRec.BackColor

        If EmptyFlag Then
          ' Empty text still replaces any selected text with nothing.
          .SelectedText = String.Empty
        Else
          .SelectedText = TextToAppend
        End If

        If NewLineFlag Then
          ' Bullets stay on across appends until text holding a line break has been written.
          .SelectionBullet = False
        End If

      End With

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try

  End Sub

  Public Sub AppendImage(ByVal Image1 As Image)
    Try

      ' The image is copied into a new Bitmap, which is disposed once its RTF has been built and
      ' put in place of the current selection.
      Using Bitmap1 As New Bitmap(Image1)
        Dim ImageStr As String = RtfGetImageStringFromBitmap(Bitmap1)

        RtfInfoRec.RichTextBox1.SelectedRtf = ImageStr
      End Using

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

#End Region

End Class
End Namespace
