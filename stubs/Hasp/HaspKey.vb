' Stand-in for the HASP dongle library (Aladdin.Hasp): not the real one, and no device behind it.
' Only what src/recursos/Hasp.vb calls. There is never a key: every service answers the way a
' machine with no key, local or on the network, answers, so the licence check fails and the program
' stays in demonstration mode.
'   HASP_CHECK, HASP_CHECK_HASP4, HASP_GET_STATUS  p1 = 0 (no key on any port), p2 = p3 = 0
'   HASP_LOGIN and the HASP_NETHASP_* services     status 15 (no active network licence manager)
'   HASP_ENCODE/DECODE, HASP_GET_ID, HASP_READ     status -3 (no key with these passwords)
'   HASP_GET_ERROR                                 p1 = the status of the call before it
' A status also comes back in p3, where Hasp.vb reads it for HASP_READ.

Namespace Aladdin.Hasp

    Public Enum HaspService
        HASP_CHECK
        HASP_CHECK_HASP4
        HASP_GET_STATUS
        HASP_GET_ERROR
        HASP_LOGIN
        HASP_NETHASP_LOGOUT
        HASP_NETHASP_ENCRYPT
        HASP_NETHASP_DECRYPT
        HASP_NETHASP_GET_ID
        HASP_NETHASP_READ
        HASP_ENCODE
        HASP_DECODE
        HASP_GET_ID
        HASP_READ
    End Enum

    Public NotInheritable Class HaspKey

        Private Const SemChave As Integer = -3
        Private Const SemGestorRede As Integer = 15

        Private Shared _itEstado As Integer

        ''' <summary>
        ''' p4 is an Integer or the Byte() buffer of the encode and read services; it is left as it
        ''' is, since no key ever fills it.
        ''' </summary>
        Public Shared Sub Hasp(ByVal service As HaspService, ByVal seedCode As Integer, ByVal lptNum As Integer,
                               ByVal passw1 As Integer, ByVal passw2 As Integer,
                               ByRef p1 As Integer, ByRef p2 As Integer, ByRef p3 As Integer, ByRef p4 As Object)
            Select Case service
                Case HaspService.HASP_GET_ERROR
                    p1 = _itEstado
                    Return
                Case HaspService.HASP_CHECK, HaspService.HASP_CHECK_HASP4, HaspService.HASP_GET_STATUS
                    p1 = 0 : p2 = 0
                    _itEstado = 0
                Case HaspService.HASP_LOGIN, HaspService.HASP_NETHASP_LOGOUT, HaspService.HASP_NETHASP_ENCRYPT,
                     HaspService.HASP_NETHASP_DECRYPT, HaspService.HASP_NETHASP_GET_ID, HaspService.HASP_NETHASP_READ
                    _itEstado = SemGestorRede
                Case Else
                    _itEstado = SemChave
            End Select
            p3 = _itEstado
        End Sub

    End Class

End Namespace
