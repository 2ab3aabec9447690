''' <summary>
''' Kind of database of the program (conexao_db.ini) or of an external base to import from.
''' FireBirdSql and Firebird are one kind; SQLServer and PostGreSQL are the same names as
''' SqlServer and PostgreSQL (Visual Basic ignores case).
''' </summary>
Public Enum TiposBancoDeDados
    PostgreSQL = 0
    SqlServer = 1
    SqlServer_2000 = 2
    SqlServer_2005 = 3
    SQLServerCompact = 4
    Oracle = 5
    Oracle_Version_8_i = 6
    Oracle_Version_9_i = 7
    VirtuousOracle = 8
    Firebird = 9
    MySQL = 10
    SQLite = 11
    Access = 12

    FireBirdSql = Firebird
End Enum
