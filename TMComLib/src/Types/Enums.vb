' Declares four enumerations for the Types namespace; Rate sets no explicit values, so its members
' number from zero in declaration order.
Namespace Types

    Public Enum TypeChallenge
        ciUnknown = 0
        ciMap = 1
        ciReplay = 2
    End Enum
    Public Enum TypeRess
        HD = 0
        ZIP = 1
        CACHE = 2
        GAME = 3
        URL = 4
    End Enum
    Public Enum DepPresence
        ciNoPresent = 0
        ciFolder = 1
        ciCache = 2
        ciGame = 3
    End Enum
    Public Enum Rate
        FileName
        FilePath
        FileContent
        OK
        KO
    End Enum
End Namespace
