Option Explicit On
Option Strict On
Imports Microsoft.VisualBasic
Namespace sqrot
Module QSSORT2X
    ''' <summary>
    ''' Moves SAR(1..INum) into the order the links give, so SAR itself ends sorted. The caller's
    ''' link arrays are only read and still describe the positions before this call.
    ''' </summary>
    Public Sub QSSort2(ByRef SAR() As String, ByVal INum As Integer, ByRef PassedFptr() As Integer, ByRef PassedBptr() As Integer)

        'sort a pair of arrays in ascending order using the SAR array to determine the order

        'note we need to modify the PassedFptr and PassedBPtr arrays as a byproduct
        'of sorting the SAR array, so local copies are used to keep them
        'usable as a search vector - DO NOT CHANGE those arrays or any time you use them
        'again they will be all messed up

        Dim STemp As String
        Dim PTemp As Integer
        Dim ITemp As Integer
        Dim I As Integer
        Dim FS As Integer
        Dim Fptr() As Integer
        Dim Bptr() As Integer

        ' Nothing moves for 0 or 1 element, and no links are read.
        If INum <= 1 Then Exit Sub

        Try

            ReDim Bptr(INum)
            ReDim Fptr(INum)

            For I = 0 To INum
                Bptr(I) = PassedBptr(I)
                Fptr(I) = PassedFptr(I)
            Next

            For I = 0 To INum - 1
                FS = Fptr(I)
                PTemp = I + 1

                If PTemp <> FS Then

                    ' FS directly precedes PTemp here, so the general swap would point the two
                    ' nodes at themselves.
                    If Bptr(PTemp) = FS Then
                        Bptr(PTemp) = Bptr(FS)
                        Fptr(Bptr(PTemp)) = PTemp
                        Fptr(FS) = Fptr(PTemp)
                        Bptr(Fptr(FS)) = FS
                        Fptr(PTemp) = FS
                        Bptr(FS) = PTemp
                    Else
                        Bptr(Fptr(FS)) = PTemp
                        Fptr(Bptr(PTemp)) = FS

                        If PTemp + 1 <> FS Then
                            Fptr(Bptr(FS)) = PTemp
                            Bptr(Fptr(PTemp)) = FS
                        End If
                        'swap fptr() entries
                        ITemp = Fptr(PTemp)
                        Fptr(PTemp) = Fptr(FS)
                        Fptr(FS) = ITemp
                        'swap bptr() entries
                        ITemp = Bptr(PTemp)
                        Bptr(PTemp) = Bptr(FS)
                        Bptr(FS) = ITemp
                    End If
                    'swap the SAR array elements
                    STemp = SAR(PTemp)
                    SAR(PTemp) = SAR(FS)
                    SAR(FS) = STemp
                End If
            Next
        Catch ex As Exception
            ' SAR may be left partly rearranged.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

End Module
End Namespace
