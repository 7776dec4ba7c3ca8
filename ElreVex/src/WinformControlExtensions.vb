Imports System.Runtime.CompilerServices

''' <summary>
''' Walks a WinForms control tree depth-first and lazily yields every nested control that is a T,
''' each parent before its children, in Controls order; the root control itself is never yielded.
''' </summary>
Module WinformControlExtensions


    <Extension()>
    Public Iterator Function Descendants(Of T As Class)(control As Control) As IEnumerable(Of T)
        For Each ctrl As Control In control.Controls
            ' TryCast gives Nothing for non-matches, which is why T must be a Class.
            Dim correctlyTyped As T = TryCast(ctrl, T)
            If correctlyTyped IsNot Nothing Then
                Yield correctlyTyped
            End If

            ' Non-matching containers are still searched.
            If ctrl.HasChildren Then
                For Each descendant As T In ctrl.Descendants(Of T)()
                    Yield descendant
                Next
            End If
        Next
    End Function
End Module
