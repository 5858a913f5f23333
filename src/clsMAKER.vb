''' <summary>Brand master (MAKER).</summary>
Public Class clsMAKER
    Inherits clsMaster

    ''' <summary>
    ''' The name goes into the inherited list SQL, so the MAKER table is read.
    ''' </summary>
    Protected Overrides ReadOnly Property mstrTable As String
        Get
            Return "MAKER"
        End Get
    End Property
End Class
