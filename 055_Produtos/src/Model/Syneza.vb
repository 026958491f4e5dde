' Holds one syneza row as the DAO fills it: a code and a description as strings, plus the ipi, iva
' and two-letter columns as Decimal values.
Namespace Model

    Public Class Syneza

#Region " Propriedades "

        Public Property Codigo As String
        Public Property Descricao As String
        ''' <summary>
        ''' Decimal is a value type, so these properties can't hold Nothing. When the DAO finds a
        ''' NULL column it stores 0 instead.
        ''' </summary>
        Public Property Ipi As Decimal
        Public Property Iva As Decimal
        Public Property AP As Decimal
        Public Property BA As Decimal
        Public Property CE As Decimal
        Public Property DF As Decimal
        Public Property ES As Decimal
        Public Property GO As Decimal
        Public Property MA As Decimal
        Public Property MG As Decimal
        Public Property MS As Decimal
        Public Property MT As Decimal
        Public Property PA As Decimal
        Public Property PB As Decimal
        Public Property PE As Decimal
        Public Property PI As Decimal
        Public Property PR As Decimal
        Public Property RJ As Decimal
        Public Property RN As Decimal
        Public Property RO As Decimal
        Public Property RR As Decimal
        Public Property RS As Decimal
        Public Property SC As Decimal
        Public Property SE As Decimal
        Public Property SP As Decimal
        ''' <summary>
        ''' TO is a reserved word in Visual Basic, so the declaration needs brackets. Member access
        ''' after a dot, as in the DAO, works without them.
        ''' </summary>
        Public Property [TO] As Decimal
        Public Property AC As Decimal
        Public Property AL As Decimal
        Public Property AM As Decimal

#End Region


    End Class

End Namespace
