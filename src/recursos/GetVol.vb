Option Explicit On
Option Strict On


Namespace recursos

    Public Class GetVol


        '*******************************************************
        '* Objetivo da classe: Extrai o serial de um drive passado
        '*******************************************************
        '*******************************************************
        '* Funções para extração de informação do drive
        '* Utilização: Substituição
        '*******************************************************

        '*******************************************************
        '* GetVolumeInformation 
        '* Parameters:
        '* lpRootPathName:  A pointer to a null-terminated string that 
        '*	contains the root directory of the volume to be described.
        '* lppVolumeNameBuffer: A pointer to a buffer that receives the 
        '*	name of a specified volume. The maximum buffer size is one more 
        '*	than MAX_PATH. If this pointer is NULL, the name of the volume is 
        '*	not returned.
        '* lppVolumeSerialNumber: A pointer to a variable that receives the 
        '*	volume serial number. This parameter can be NULL if the serial number 
        '*	is not required.
        '* lppMaximumComponentLength: A pointer to a variable that receives the 
        '*	maximum length of a filename component supported by the specified file 
        '*	system. A filename component is that portion of a filename between 
        '*	backslashes. The value stored in the variable pointed to lpMaximumComponentLength
        '*	is used to indicate that long names are supported by the specified 
        '*	file system. For example, for a FAT file system supporting long names, 
        '*	the function stores the value 255, rather than the previous 8.3 indicator. 
        '*	Long names can also be supported on systems that use the NTFS file 
        '*	system.
        '* lppFileSystemFlags: A pointer to a variable that receives flags 
        '*	associated with the specified file system.
        '* lppFileSystemNameBuffer: A pointer to a buffer that receives the name 
        '*	of the file system, such as the FAT file system or NTFS. The maximum 
        '*	buffer size is MAX_PATH+1. If the file system name buffer is NULL, 
        '*	then the file system name is not returned. This is useful, for 
        '*	example, when only the volume name and serial number are requested.
        '*******************************************************
        ' Esta função do kernel32.dll obtém informações do drive

        Private Declare Function GetVolumeInformation Lib "kernel32.dll" _
            Alias "GetVolumeInformation" (ByVal PathName As String, _
                ByVal VolumeNameBuffer As System.Text.StringBuilder, _
                    ByVal VolumeNameSize As Integer, _
                        ByRef VolumeSerialNumber As Integer, _
                            ByRef MaximumComponentLength As Integer, _
                                ByRef FileSystemFlags As Integer, _
                                    ByVal FileSystemNameBuffer As System.Text.StringBuilder, _
                                        ByVal FileSystemNameSize As Integer) As Integer


        Private _blComErro As Boolean           ' Ocorreu erro

        Public ReadOnly Property pComErro() As Boolean
            Get
                pComErro = _blComErro
            End Get
        End Property

        '************************************************************
        ' Pega um drive e passa em uma string
        ' Acrescenta os ":\" no final do drive passado
        ' Chama a função GetVolumeInformation passando os parametros por referencia
        ' Como retorno pega o numero de serie e coloca em uma string
        ' Que ela retorna
        '************************************************************
        Public Function GetVolumeSerial(ByVal strDriveLetter As String) As String
            Dim serial_number As Integer
            Dim res As Integer
            Dim max_comp_len As Integer
            Dim file_sys_flags As Integer
            Dim buf As New System.Text.StringBuilder(256)
            Dim vol_name As New System.Text.StringBuilder(256)

            strDriveLetter += ":\"
            res = GetVolumeInformation(strDriveLetter, vol_name, _
                vol_name.Capacity, serial_number, max_comp_len, _
                file_sys_flags, buf, buf.Capacity)

            _blComErro = CBool(IIf(res = 0, True, False))
            GetVolumeSerial = CStr(serial_number)
        End Function

    End Class
End Namespace
