''' <summary>
''' The query table that clsSentLib fills and checks, the developer ID its key searches ask for, and
''' the protocol and contact-server choices it passes to the SuperPro library (Superpro, the
''' vendor's class).
''' </summary>
Friend Module bsSentAPI

    Public Structure QueryEntry
        Dim Query As String
        Dim Response As String
    End Structure

    ''' <summary>
    ''' Entries 1 to 10 are filled by clsSentLib.InitQueryTable; entry 0 is unused.
    ''' </summary>
    Public QueryTable(10) As QueryEntry

    ''' <summary>
    ''' The developer ID programmed into the product's keys. Its value is not in the repo.
    ''' </summary>
    Public DevID As Integer = 0

    ''' <summary>
    ''' The library's protocol flags.
    ''' </summary>
    Public Enum PROTOCOL_FLAG
        NSPRO_TCP_PROTOCOL = 1
        NSPRO_IPX_PROTOCOL = 2
        NSPRO_NETBEUI_PROTOCOL = 4
        NSPRO_SAP_PROTOCOL = 8
    End Enum

    ''' <summary>
    ''' Contact-server modes; SetContactService turns each into the library's keyword.
    ''' </summary>
    Public Enum SERVERMODE
        ALLMODES
        BROADCAST
        DRIVER
        LOCAL
        NONET
        SERVERMODES
        STANDALONE
    End Enum

End Module
