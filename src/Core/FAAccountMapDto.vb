Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>
    ''' One hospital's account for one income group, as the page hands it to FAInterfaceBLL.
    ''' </summary>
    Public Class FAAccountMapDto

        Public Property HospitalCode As String

        ''' <summary>The income group's code.</summary>
        Public Property MainCode As String

        ''' <summary>The account's code; "" for none.</summary>
        Public Property AccountCode1 As String

    End Class

End Namespace
