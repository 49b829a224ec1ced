''' <summary>
''' Holds shared position, width and height values and five arrays of eleven late-bound objects
''' (indexes 0 to 10) for a selection window. InizializzaSelArticoliVirtuale sets the position and
''' size to fixed values.
''' </summary>
Public Class PerSelezioneCilindro
    '***********************************MODULO SELEZIONECILINDROVIRTUALE**********************************************

    Public Shared FamigliaInEsame As Integer
    Public Shared Top As Integer
    Public Shared Left As Integer
    Public Shared Width As Integer
    Public Shared H2 As Integer
    Public Shared lTitolo(10) As Object
    Public Shared Bottone(10) As Object
    Public Shared lDesc(10) As Object
    Public Shared lCodice(10) As Object
    Public Shared lCode(10) As Object

    Public Shared Sub InizializzaSelArticoliVirtuale()

        Top = 20
        Left = 20
        Width = 1050
        H2 = 663

    End Sub
End Class
