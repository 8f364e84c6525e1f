' Positions and sizes Windows Forms controls through SetBounds. The BoundsSpecified argument
' limits the change to the listed properties, so the zero width and height passed alongside are
' ignored unless Width is included. The centering helpers place a control halfway across a
' container width, and for X-and-Y centering a height as well. The Move helpers take an optional
' width, where any negative value keeps the current width. ButtonConsistentSpacing arranges two to
' four buttons in a row with 8 pixels between them, working either left to right from a start X or
' right to left from a right edge.
Namespace sqrot
    Module CenterRout
#Disable Warning IDE1006 ' Naming Styles

        'center the label in the center of the screen
        Public Sub LabelCenterX(ByVal Label1 As Label, ByVal ScaleWidth As Integer)
            With Label1
                ' Integer division centers the label, so ScaleWidth 400 and Width 75 give X = 325
                ' \ 2 = 162. A label wider than ScaleWidth gets a negative X.
                .SetBounds((ScaleWidth - .Width) \ 2, 0, 0, 0, BoundsSpecified.X)
            End With
        End Sub

        'center the label in the center of the screen, x and y
        Public Sub LabelCenter(ByVal Label1 As Label, ByVal ScaleWidth As Integer, ByVal ScaleHeight As Integer)
            With Label1
                ' Location sets X and Y together, leaving the label's size as it is. For example,
                ' ScaleHeight 300 and Height 20 give Y = 140.
                .SetBounds((ScaleWidth - .Width) \ 2, (ScaleHeight - .Height) \ 2, 0, 0, BoundsSpecified.Location)
            End With
        End Sub

        'center the panel in the center of the screen, only x
        Public Sub PanelCenterX(ByVal Panel1 As Panel, ByVal ScaleWidth As Integer)
            With Panel1
                .SetBounds((ScaleWidth - .Width) \ 2, 0, 0, 0, BoundsSpecified.X)
            End With
        End Sub

        'center the panel in the center of the screen, x and y
        Public Sub PanelCenter(ByVal Panel1 As Panel, ByVal ScaleWidth As Integer, ByVal ScaleHeight As Integer)
            With Panel1
                ' The Top comes from the same halving as the Left, applied to ScaleHeight and the
                ' panel's Height.
                .SetBounds((ScaleWidth - .Width) \ 2, (ScaleHeight - .Height) \ 2, 0, 0, BoundsSpecified.Location)
            End With
        End Sub

        'center the button in the center of the screen, only x
        Public Sub ButtonCenterX(ByVal Button1 As Button, ByVal ScaleWidth As Integer)
            With Button1
                .SetBounds((ScaleWidth - .Width) \ 2, 0, 0, 0, BoundsSpecified.X)
            End With
        End Sub

        'center the textbox in the center of the screen, only x
        Public Sub TextBoxCenterX(ByVal TextBox1 As TextBox, ByVal ScaleWidth As Integer)
            With TextBox1
                .SetBounds((ScaleWidth - .Width) \ 2, 0, 0, 0, BoundsSpecified.X)
            End With

        End Sub

        'move a button using optional iWidth
        Public Sub ButtonMove(ByVal Button1 As Button, ByVal ILeft As Integer, ByVal ITop As Integer, Optional ByVal IWidth As Integer = -1)
            ' Any negative IWidth, including the default -1, moves the button only. A width of 0
            ' is passed through and applied.
            If IWidth < 0 Then
                Button1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
            Else
                ' Height is not in the flags, so the 0 passed for height leaves the button's
                ' height unchanged.
                Button1.SetBounds(ILeft, ITop, IWidth, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
            End If
        End Sub

        'move a CheckBox
        Public Sub CheckBoxMove(ByVal CheckBox1 As CheckBox, ByVal ILeft As Integer, ByVal ITop As Integer)
            ' A check box has no width option, so only its position changes.
            CheckBox1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
        End Sub

        'move a RadioButton
        Public Sub RadioButtonMove(ByVal RadioButton1 As RadioButton, ByVal ILeft As Integer, ByVal ITop As Integer)
            RadioButton1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
        End Sub

        'move a ComboBox using optional iWidth
        Public Sub ComboBoxMove(ByVal ComboBox1 As ComboBox, ByVal ILeft As Integer, ByVal ITop As Integer, Optional ByVal IWidth As Integer = -1)
            If IWidth < 0 Then
                ComboBox1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
            Else
                ComboBox1.SetBounds(ILeft, ITop, IWidth, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
            End If
        End Sub

        'move a label
        Public Sub LabelMove(ByVal Label1 As Label, ByVal ILeft As Integer, ByVal ITop As Integer, Optional ByVal IWidth As Integer = -1)
            If IWidth < 0 Then
                Label1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
            Else
                Label1.SetBounds(ILeft, ITop, IWidth, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
            End If
        End Sub

        'move a GroupBox using optional iWidth
        Public Sub GroupBoxMove(ByVal GroupBox1 As GroupBox, ByVal ILeft As Integer, ByVal ITop As Integer, Optional ByVal IWidth As Integer = -1)
            If IWidth < 0 Then
                GroupBox1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
            Else
                GroupBox1.SetBounds(ILeft, ITop, IWidth, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
            End If
        End Sub

        'move a panel using optional iWidth
        Public Sub PanelMove(ByVal Panel1 As Panel, ByVal ILeft As Integer, ByVal ITop As Integer, Optional ByVal IWidth As Integer = -1)
            ' The same -1 width sentinel as ButtonMove applies here.
            If IWidth < 0 Then
                Panel1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
            Else
                Panel1.SetBounds(ILeft, ITop, IWidth, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
            End If
        End Sub

        'move a PictureBox
        Public Sub PictureBoxMove(ByVal PictureBox1 As PictureBox, ByVal ILeft As Integer, ByVal ITop As Integer)
            ' A picture box also has no width option, so only its position changes.
            PictureBox1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
        End Sub

        'move a textbox using optional iWidth
        Public Sub TextBoxMove(ByVal TextBox1 As TextBox, ByVal ILeft As Integer, ByVal ITop As Integer, Optional ByVal IWidth As Integer = -1)
            If IWidth < 0 Then
                TextBox1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
            Else
                TextBox1.SetBounds(ILeft, ITop, IWidth, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
            End If
        End Sub

        'move a toolbar using optional iWidth
        Public Sub ToolbarMove(ByVal Toolbar1 As ToolStrip, ByVal ILeft As Integer, ByVal ITop As Integer, Optional ByVal IWidth As Integer = -1)
            ' A ToolStrip takes the same width sentinel, with the height left untouched.
            If IWidth < 0 Then
                Toolbar1.SetBounds(ILeft, ITop, 0, 0, BoundsSpecified.Location)
            Else
                Toolbar1.SetBounds(ILeft, ITop, IWidth, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
            End If
        End Sub

        ''' <summary>
        ''' In right-justified mode PassedX is the right edge of the last button. Otherwise it is
        ''' the left edge of cmd0.
        ''' </summary>
        Public Sub ButtonConsistentSpacing(ByVal RightJustifyFlag As Boolean, ByVal PassedX As Integer, ByVal cmd0 As Button, ByVal cmd1 As Button, Optional ByVal cmd2 As Button = Nothing, Optional ByVal cmd3 As Button = Nothing)
            ' put in some standard size spacing between all the buttons
            ' 5.1.101 11/22/2006, fix bug when first button width was getting reset
            Dim IX As Integer, LastX As Integer, I As Integer
            Dim NumButtons As Integer = 2
            Dim CmdArr() As Button

            Try
                ' cmd3 is counted only when cmd2 is present, so a cmd3 passed without cmd2 is
                ' ignored.
                If cmd2 IsNot Nothing Then
                    NumButtons = 3
                    If cmd3 IsNot Nothing Then
                        NumButtons = 4
                    End If
                End If
                ' ReDim with NumButtons as the upper bound makes NumButtons+1 slots, and the loops
                ' below never touch the last one.
                ReDim CmdArr(NumButtons)
                CmdArr(0) = cmd0 : CmdArr(1) = cmd1
                If NumButtons > 2 Then CmdArr(2) = cmd2
                If NumButtons > 3 Then CmdArr(3) = cmd3
                LastX = PassedX
                If RightJustifyFlag Then
                    ' The loop runs from the last button back to the first. With PassedX 500 and
                    ' widths 75 and 75, cmd1.Left becomes 425 and cmd0.Left becomes 425-8-75 =
                    ' 342.
                    For I = NumButtons To 1 Step -1
                        IX = I - 1
                        LastX = LastX - CmdArr(IX).Width
                        CmdArr(IX).Left = LastX
                        LastX = LastX - 8  'reuse this
                    Next I
                Else
                    ' With PassedX 10 and widths 75 and 100, cmd0.Left is 10 and cmd1.Left is
                    ' 10+75+8 = 93.
                    For I = 0 To NumButtons - 1
                        IX = I
                        CmdArr(IX).Left = LastX
                        LastX = LastX + 8 + CmdArr(IX).Width
                    Next I
                End If
            Catch ex As Exception
                ' A Nothing cmd0 or cmd1 throws when its Width is read, so any buttons already
                ' moved keep their new Left.
                ExceptionMessage(ex, "")
            End Try
            CmdArr = Nothing
        End Sub

    End Module
#Enable Warning IDE1006 ' Naming Styles
End Namespace
