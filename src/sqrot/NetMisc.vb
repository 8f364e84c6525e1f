' Shared helpers for a Windows Forms application: string-to-number conversion, control-array index
' lookup, form sizing, topmost and icon handling, and closing the splash screen. The Val*
' converters pass text through Val and clamp the result to the target type's range, so bad or huge
' input gives 0 or a bound instead of an error. ControlArrayIndex builds on ValInt32. Most
' routines catch their own exceptions and either report them through ExceptionMessage or drop
' them, so callers get a fallback value such as -1 or 0, or no effect.
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Resources
Imports System.Reflection
Imports System.Threading
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Data.SqlClient
Namespace sqrot
Module NetMisc
    ''' <summary>
    ''' BoundsSpecified masks for SetBounds: position only, position plus width, or position plus
    ''' height, so the unnamed dimension is left unchanged.
    ''' </summary>
    Public Const SB_XY = BoundsSpecified.Location
    Public Const SB_XY_AND_WIDTH = BoundsSpecified.X Or _
                                   BoundsSpecified.Y Or _
                                   BoundsSpecified.Width
    Public Const SB_XY_AND_HEIGHT = BoundsSpecified.X Or _
                                    BoundsSpecified.Y Or _
                                    BoundsSpecified.Height
    '_______________________________________________________________________________________
    Public Sub InitializeVbNetStyle()
        ' EnableVisualStyles only affects controls created after it runs, so this must be called
        ' before the first form is built.
        System.Windows.Forms.Application.EnableVisualStyles()
    End Sub
    '_______________________________________________________________________________________
    Public Delegate Sub NoArgDelegate()
    '_______________________________________________________________________________________
    Public Function ControlArrayIndex(ByVal eventSender As Object, ByVal PrefixStr As String) As Integer
        Dim str As String

        Try
            ' Drops as many leading characters as the prefix has, without checking that they
            ' match, and parses the rest: a control named cmdGo3 with prefix cmdGo gives "3" and
            ' so 3. A name equal to the prefix leaves an empty string, which ValInt32 turns into
            ' 0.
            str = DirectCast(eventSender, Control).Name.Substring(PrefixStr.Length)
            Return ValInt32(str)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' Reached only after an exception, such as a sender that is not a Control or a name
        ' shorter than the prefix, so -1 means no index.
        ControlArrayIndex = -1
    End Function
    '_______________________________________________________________________________________
    Public Function ControlArrayIndexTimer(ByVal eventSender As Object, ByVal PrefixStr As String) As Integer
        Dim t As System.Windows.Forms.Timer

        Dim str As String

        Try
            t = CType(eventSender, System.Windows.Forms.Timer)
            ' A Timer has no Name, so the index is read from Tag in the same prefix-plus-number
            ' form. A Tag of Nothing converts to an empty string, so any non-empty prefix makes
            ' Substring throw and the result is -1.
            str = Convert.ToString(t.Tag).Substring(PrefixStr.Length)
            Return ValInt32(str)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ControlArrayIndexTimer = -1
    End Function
    '_______________________________________________________________________________________
    Public Sub OwnerFormBringToFront(ByVal OwnerForm As Form)
        Try
            ' Pending window messages are processed before the owner is tested and raised. All
            ' exceptions are dropped, so a closed or closing owner has no effect.
            DoEvents()
            If (OwnerForm Is Nothing) Then
                Return
            End If
            If OwnerForm.IsDisposed Then
                Return
            End If
            OwnerForm.BringToFront()
            SetFocusTo(OwnerForm)
        Catch ex As Exception
        End Try
    End Sub
    '_______________________________________________________________________________________
    Public Sub DoEvents()
        Try
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub
    '_______________________________________________________________________________________
    Public Function ValSingle(ByVal PassedStr As String) As Single
        If Not (String.IsNullOrEmpty(PassedStr)) Then
            Try
                Dim Str As String = PassedStr

                ' A newly constructed NumberFormatInfo holds invariant settings, not the current
                ' culture's, so its separator is "." and commas become dots. Val reads only "." as
                ' a decimal point and stops at the first character it cannot use: "1,5" becomes
                ' "1.5" and gives 1.5, where unchanged it would give 1.
                Select Case New System.Globalization.NumberFormatInfo().NumberDecimalSeparator
                Case "."
                    Str = Str.Replace(",", ".")
                Case ","
                    Str = Str.Replace(".", ",")
                End Select

                Return Convert.ToSingle(Val(Str))
            Catch ex As Exception
                Dim ErrMsg As String
                ErrMsg = "Input = '" + PassedStr + "' -- Len=" + CStr(Len(PassedStr))
                ExceptionMessage(ex, ErrMsg)
            End Try
        End If
        ' Null or empty input, or a failed conversion, yields 0.
        ValSingle = 0.0!
    End Function
    '_______________________________________________________________________________________
    Public Function ValDouble(ByVal PassedStr As String) As Double
        If Not (String.IsNullOrEmpty(PassedStr)) Then
            Try
                Dim Str As String = PassedStr

                ' Same separator handling as ValSingle, but failures are reported without the
                ' input text.
                Select Case New System.Globalization.NumberFormatInfo().NumberDecimalSeparator
                Case "."
                    Str = Str.Replace(",", ".")
                Case ","
                    Str = Str.Replace(".", ",")
                End Select

                Return Convert.ToDouble(Val(Str))
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
        End If
        ValDouble = 0.0
    End Function
    '_______________________________________________________________________________________
    Public Function ValInt32(ByVal PassedStr As String) As Integer
        Dim w As Double
        Try
            If Not (String.IsNullOrEmpty(PassedStr)) Then
                ' Val takes the leading number and ignores trailing text, so "42px" gives 42.
                ' Out-of-range values are clamped: "3e10" returns Int32.MaxValue rather than
                ' letting Convert.ToInt32 overflow.
                w = Val(PassedStr)
                If w > Int32.MaxValue Then
                    Return Int32.MaxValue
                End If
                If w < Int32.MinValue Then
                    Return Int32.MinValue
                End If
                ' Convert.ToInt32 rounds halves to the even neighbour: "2.5" gives 2 and "-7.5"
                ' gives -8.
                Return Convert.ToInt32(w)
            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "Input = '" + PassedStr + "' -- Len=" + CStr(Len(PassedStr))
            ExceptionMessage(ex, ErrMsg)
        End Try
        Return 0
    End Function
    '_______________________________________________________________________________________
    Public Function ValUInt32(ByVal PassedStr As String) As UInt32
        Dim w As Double
        Try
            If Not (String.IsNullOrEmpty(PassedStr)) Then
                w = Val(PassedStr)
                If w > UInt32.MaxValue Then
                    Return UInt32.MaxValue
                End If
                ' Negative input clamps to 0, so "-5" returns 0 rather than failing the unsigned
                ' conversion.
                If w < 0 Then
                    Return 0UI
                End If
                Return Convert.ToUInt32(w)
            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "Input = '" + PassedStr + "' -- Len=" + CStr(Len(PassedStr))
            ExceptionMessage(ex, ErrMsg)
        End Try
        Return 0UI
    End Function
    '_______________________________________________________________________________________
    Public Function ValInt16(ByVal PassedStr As String) As Int16
        Dim w As Double
        Try
            If Not (String.IsNullOrEmpty(PassedStr)) Then
                w = Val(PassedStr)
                If w > Int16.MaxValue Then
                    Return Int16.MaxValue
                End If
                If w < Int16.MinValue Then
                    Return Int16.MinValue
                End If
                Return Convert.ToInt16(w)
            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "Input = '" + PassedStr + "' -- Len=" + CStr(Len(PassedStr))
            ExceptionMessage(ex, ErrMsg)
        End Try
        Return 0
    End Function
    '_______________________________________________________________________________________
    Public Function ValByte(ByVal PassedStr As String) As Byte
        Dim w As Double
        Try
            If Not (String.IsNullOrEmpty(PassedStr)) Then
                w = Val(PassedStr)
                ' The bounds are 0 to 255, so "300" gives 255 and "-1" gives 0.
                If w > Byte.MaxValue Then
                    Return Byte.MaxValue
                End If
                If w < Byte.MinValue Then
                    Return Byte.MinValue
                End If
                Return Convert.ToByte(w)
            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "Input = '" + PassedStr + "' -- Len=" + CStr(Len(PassedStr))
            ExceptionMessage(ex, ErrMsg)
        End Try
        Return 0
    End Function
    '_______________________________________________________________________________________
    Public Function ValInt64(ByVal PassedStr As String) As Int64
        Dim w As Double
        Try
            If Not (String.IsNullOrEmpty(PassedStr)) Then
                w = Val(PassedStr)
                ' Int64.MaxValue is not exactly representable as a Double and rounds up to 2^63,
                ' so equality must clamp too, because Convert.ToInt64 of that Double would
                ' overflow.
                If w >= Int64.MaxValue Then
                    Return Int64.MaxValue
                End If
                If w < Int64.MinValue Then
                    Return Int64.MinValue
                End If
                Return Convert.ToInt64(w)
            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "Input = '" + PassedStr + "' -- Len=" + CStr(Len(PassedStr))
            ExceptionMessage(ex, ErrMsg)
        End Try
        Return 0L
    End Function
    '_______________________________________________________________________________________
    Public Sub FormResizeWidthOnly(ByVal PassedForm As Form, ByVal MinWidth As Int32, ByVal MaxWidth As Int32)
        Dim BorderExtraWidth, OuterHeight As Int32

        Try
            With PassedForm
                'Start make window resizeable
                .FormBorderStyle = FormBorderStyle.Sizable
                .SizeGripStyle = Windows.Forms.SizeGripStyle.Show
                ' Outer width minus client width is the border allowance. It is added to MinWidth
                ' so the minimum applies to the client area, while MaxWidth is used as an outer
                ' width unchanged. Outer 300, client 284 and MinWidth 200 give a minimum outer
                ' width of 216.
                BorderExtraWidth = .Width - .ClientRectangle.Width
                ' The current outer height is both minimum and maximum, so the height is locked.
                OuterHeight = .Height
                .MinimumSize = New Size(MinWidth + BorderExtraWidth, OuterHeight)
                .MaximumSize = New Size(MaxWidth, OuterHeight)
                'End make window resizeable
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '_______________________________________________________________________________________
    Public Sub FormResizeHeightOnly(ByVal PassedForm As Form, ByVal MinHeight As Int32, ByVal MaxHeight As Int32)
        Dim TitlebarExtraHeight, OuterWidth As Int32

        Try
            With PassedForm
                'Start make window resizeable
                .FormBorderStyle = FormBorderStyle.Sizable
                .SizeGripStyle = Windows.Forms.SizeGripStyle.Show
                ' The current outer width is used as both the minimum and maximum width, which
                ' locks it.
                TitlebarExtraHeight = .Height - .ClientRectangle.Height
                OuterWidth = .Width
                .MinimumSize = New Size(OuterWidth, MinHeight + TitlebarExtraHeight)
                .MaximumSize = New Size(OuterWidth, MaxHeight)
                'End make window resizeable
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '_______________________________________________________________________________________
    Public Sub FormResizeWidthAndHeight(ByVal PassedForm As Form, ByVal MinWidth As Int32, ByVal MaxWidth As Int32, ByVal MinHeight As Int32, ByVal MaxHeight As Int32)
        Dim BorderExtraWidth, TitlebarExtraHeight As Int32

        Try
            With PassedForm
                'Start make window resizeable
                .FormBorderStyle = FormBorderStyle.Sizable
                .SizeGripStyle = Windows.Forms.SizeGripStyle.Show
                ' Allowances are added to the minimums only, so MinWidth and MinHeight act as
                ' client sizes while MaxWidth and MaxHeight are outer sizes.
                BorderExtraWidth = .Width - .ClientRectangle.Width
                TitlebarExtraHeight = .Height - .ClientRectangle.Height
                .MinimumSize = New Size(MinWidth + BorderExtraWidth, MinHeight + TitlebarExtraHeight)
                .MaximumSize = New Size(MaxWidth, MaxHeight)
                'End make window resizeable
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '_______________________________________________________________________________________
    Public Sub FormSetToTopmostIfNecessary(ByVal PassedForm As Form)
        Dim FormEnumerated As Form
        Dim ErrMsg As String = ""

        Try
            ' Stops at the first open form on this thread whose handle exists and that is TopMost.
            ' Forms needing Invoke are skipped so their properties are not read from another
            ' thread. If none qualifies, the passed form is left unchanged.
            For Each FormEnumerated In Application.OpenForms
                If Not FormEnumerated.InvokeRequired Then
                    If FormEnumerated.IsHandleCreated Then
                        If FormEnumerated.TopMost Then
                            PassedForm.TopMost = True
                            Return
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ExceptionMessage(ex, ErrMsg)
        End Try
    End Sub
    '_______________________________________________________________________________________
    Public Sub SplashScreenClose(Optional ByVal OptionMask As Int16 = 0)
        Try
            Dim MyAppl = My.Application
            ' Only a splash whose window exists is closed. Invoke runs Close on the splash's own
            ' thread when it belongs to another one, and DoEvents then lets the close messages be
            ' processed.
            If (MyAppl.SplashScreen IsNot Nothing) Then
                With MyAppl.SplashScreen
                    If .IsHandleCreated Then
                        If .InvokeRequired Then
                            .Invoke(DirectCast(AddressOf .Close, MethodInvoker))
                        Else
                            .Close()
                        End If
                    End If
                End With
                Application.DoEvents()
            End If
        Catch ex As Exception
        End Try
        ' Bit 1 of OptionMask requests ApplicationSetFocus afterwards. It sits outside the Try, so
        ' it runs even when closing failed or there is no splash.
        If OptionMask And 1 Then ApplicationSetFocus("")
    End Sub
    '_______________________________________________________________________________________
    Public Sub WrapperFileGet(ByVal FileUnit As Int32, ByRef ByteArray() As Byte, ByVal IRec As Int64)
        Try
            ' FileGet reads from the file opened under FileUnit, at position IRec, into ByteArray.
            ' Errors are reported, not raised to the caller.
            FileSystem.FileGet(FileUnit, ByteArray, IRec)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '_______________________________________________________________________________________
    Public Sub FormSetIconToParent(ByVal ChildForm As Form, ByVal ParentForm As Form)
        If ChildForm Is Nothing Then Return
        If ChildForm.IsDisposed Then Return

        ' Stays False unless the parent's icon was copied, so a child with no usable parent hides
        ' its icon instead of showing the default one. A failed copy is dropped silently and also
        ' leaves it False.
        Dim IconVisible As Boolean = False

        Try
            If (ParentForm Is Nothing) Then
            ElseIf (ParentForm.IsDisposed) Then
            Else
                Try
                    ChildForm.Icon = ParentForm.Icon
                    IconVisible = True
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Try
            ' In its own Try so it runs even if the icon step reported an error.
            ChildForm.ShowIcon = IconVisible
        Catch ex As Exception
        End Try
    End Sub
End Module 'NetMisc
End Namespace
