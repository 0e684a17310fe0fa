''' <summary>
''' Enumerations for DNS-style lookups covering query kind, message direction, class, record type
''' and response code, with numeric values that follow DNS numbering.
''' </summary>
Public Enum QueryKind
    StandardQuery
    InverseQuery
    ServerStatus
End Enum

Public Enum MessageType
    Query
    Response
End Enum

Public Enum QueryClass
    None
    Internet = 1
    Chaos = 3
    ''' <summary>
    ''' Hesiod takes the value 4, one past Chaos, because it has no explicit value.
    ''' </summary>
    Hesiod
End Enum

Public Enum QueryType
    None
    Address = 1
    NameServer                         '   2
    CanonicalName = 5                  '   5
    StartOfAuthorityZone               '   6
    WellKnownService = 11              '  11
    Pointer                            '  12
    HostInfo                           '  13
    MailInfo                           '  14
    MailExchange                       '  15
    Text                               '  16
    ''' <summary>
    ''' UnKnown sits far above every numbered type, so it never overlaps one of them.
    ''' </summary>
    UnKnown = 9999
End Enum

Public Enum ResponseCode
    NoError
    FormatError
    ServerFailure
    NameError
    NotImplemented
    Refused
End Enum
