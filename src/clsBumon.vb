''' <summary>Department master (BUMON).</summary>
Public Class clsBumon
    Inherits clsMaster

    ''' <summary>
    ''' The inherited CD/NM list query reads the BUMON table under this name.
    ''' </summary>
    Protected Overrides ReadOnly Property mstrTable As String
        Get
            Return "BUMON"
        End Get
    End Property
End Class
