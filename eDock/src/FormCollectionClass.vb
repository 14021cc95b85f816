' A shared, 1-based list of forms, reached through the module-level Forms instance, where forms
' are added, removed by reference and read back by position.
Option Strict Off
Module FormCollectionClass

    Public Forms As FormsCollectionClass = New FormsCollectionClass
    Public Class FormsCollectionClass
        Private c As Collection

        Public Sub New()
            c = New Collection
        End Sub

        Public Sub Add(ByVal f As System.Windows.Forms.Form)
            c.Add(f)
        End Sub

        Public Sub Remove(ByVal f As System.Windows.Forms.Form)

            Dim i As Integer
            ' Removes only the first match by reference; a form not in the list leaves it
            ' unchanged.
            For i = 1 To c.Count
                If f Is c.Item(i) Then
                    c.Remove(i)
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' The untyped index goes to Collection.Item as given, so an integer is a 1-based position.
        ''' </summary>
        Public ReadOnly Property Item(ByVal index) As System.Windows.Forms.Form
            Get
                Item = CType(c.Item(index), Form)
            End Get
        End Property

    End Class


End Module
