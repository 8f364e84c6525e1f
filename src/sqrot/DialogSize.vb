Namespace sqrot
''' <summary>
''' Saved sizes are keyed by the form's Name plus "Width" or "Height". Forms that share a Name share
''' one saved size, and renaming a form loses its saved size.
''' </summary>
Module DialogSize
    '****************************************************************************
    '*  Module: DialogSize.vb
    '*  Version: 5.41
    '*  Contents:
    '*      DialogSizeSave
    '*      DialogSizeRestore
    '* modified 5.41:
    '*      added parameters MinWidth, MinHeight and DefaultWidth,
    '*          DefaultHeight to DialogSizeRestore
    '****************************************************************************

    '****************************************************************************
    '*  Constants
    '****************************************************************************
    Const REG_WIDTH As String = "Width"     '* registry key Width
    Const REG_HEIGHT As String = "Height"   '* registry key Height


    Public Sub DialogSizeSave(ByVal CurForm As System.Windows.Forms.Form)
        '
        'DialogSizeSave(CurForm) -
        '     this procedure saves in registry the current dimensions
        '     of the dialog, the procedure should be invoked in the
        '     dialog unload event.
        '****************************************************************************
        'Parameters:
        '             CurForm - the current dialog.
        '****************************************************************************
        'version 4.8
        '****************************************************************************
        'Dependencies:
        '
        'RegistryWriteInt32()
        '****************************************************************************
        '
        Dim FormName As String

        Try


            With CurForm
                FormName = .Name

                '----- Save bounds in registry
                RegistryWriteInt32(FormName + REG_WIDTH, .Width)
                RegistryWriteInt32(FormName + REG_HEIGHT, .Height)
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Public Sub DialogSizeRestore(ByVal CurForm As System.Windows.Forms.Form, _
                                 ByVal MinWidth As Integer, _
                                 ByVal DefaultWidth As Integer, _
                                 ByVal MinHeight As Integer, _
                                 ByVal DefaultHeight As Integer)
        'DialogSizeRestore(CurForm, MinWidth, DefaultWidth, MinHeight,
        '                  DefaultHeight) -
        '     this procedure obtains the saved bounds of the dialog
        '     and sets them. The procedure should be invoked
        '     in the dialog load event,
        '     but before dialog is restored or displayed.
        '****************************************************************************
        'Parameters:
        '      CurForm - the current dialog.
        '      MinWidth - the minimum value for the Width
        '      DefaultWidth - the default value for Width
        '      MinHeight - the minimum value for the Height
        '      DefaultHeight - the default value for Height
        '****************************************************************************
        'version 4.8
        '****************************************************************************
        'Dependencies:
        '
        'ScreenGetDimensions()
        'RegistryReadInt32()
        '****************************************************************************
        '
        Dim FormWidth As Integer
        Dim FormHeight As Integer
        Dim FormLeft As Integer
        Dim FormTop As Integer
        Dim CurFormName As String
        Dim ScreenWidth As Integer
        Dim ScreenHeight As Integer
        Dim ScreenLeft As Integer
        Dim ScreenTop As Integer

        Try


            With CurForm
                CurFormName = .Name

                '----- Obtains Width & Height saved in registry
                FormWidth = RegistryReadInt32(CurFormName + REG_WIDTH, _
                                              DefaultWidth)
                FormHeight = RegistryReadInt32(CurFormName + REG_HEIGHT, _
                                               DefaultHeight)

                FormLeft = .Left
                FormTop = .Top
                ' For centred forms the origin moves by half the size change so the centre stays
                ' in place. For example, Width 400 at Left 100 restored to 600 gives Left 100 +
                ' (400 - 600) \ 2 = 0. The shift uses the stored size, before the minimum check
                ' below can replace it.
                Select Case .StartPosition
                    Case System.Windows.Forms.FormStartPosition.CenterScreen, _
                         System.Windows.Forms.FormStartPosition.CenterParent
                        FormLeft = FormLeft + _
                            (.Width - FormWidth) \ 2
                        FormTop = FormTop + _
                            (.Height - FormHeight) \ 2
                End Select


                ScreenGetDimensions(ScreenLeft, ScreenTop, _
                                    ScreenWidth, ScreenHeight, EnumScreenSource.VISIBLEWORKINGAREA)

                '----- Adjust 
                If FormWidth < MinWidth Then
                    FormWidth = DefaultWidth
                End If
                If FormHeight < MinHeight Then
                    FormHeight = DefaultHeight
                End If
                ' Only the right and bottom edges are tested, against the working-area width and
                ' height. A form that overflows is re-centred. If it still overflows, its size
                ' falls back to the default, and the default is not tested again.
                If FormLeft + FormWidth > _
                    ScreenWidth Then
                    FormLeft = Misc.ZeroOrGreaterInt32((ScreenWidth - FormWidth) \ 2)
                    If FormLeft + FormWidth > _
                        ScreenWidth Then
                        FormWidth = DefaultWidth
                    End If
                End If
                If FormTop + FormHeight > _
                    ScreenHeight Then
                    FormTop = Misc.ZeroOrGreaterInt32((ScreenHeight - FormHeight) \ 2)
                    If FormTop + FormHeight > _
                        ScreenHeight Then
                        FormHeight = DefaultHeight
                    End If
                End If
                ' One SetBounds call applies position and size together, so the form is not moved
                ' and resized in two separate steps.
                .SetBounds(FormLeft, FormTop, _
                           FormWidth, FormHeight)
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
