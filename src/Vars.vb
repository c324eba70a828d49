''' <summary>
''' The values that every form shares: the server and local connections, the settings read from
''' config_file, the logged-in employee and the table, card and sub-account being served.
''' </summary>
Module Vars

    Public connection As New SqlClient.SqlConnection
    Public connectionCE As SqlServerCe.SqlCeConnection
    Public strAppDir As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
    Public config_file As String
    Public Password As String
    Public Database As String
    Public Servidor As String
    Public Port As String

    Public myPosto As Integer
    Public pda_posto As Integer
    Public NumColunasProd As Integer
    ''' <summary>0 asks for a table or a card, 1 goes to tables, 2 to cards.</summary>
    Public DefaultTarget As Integer
    Public empid As Integer
    Public tipopedido As Integer
    Public selected_mesa As Integer
    Public selected_cartao As Integer
    Public selected_subconta As Integer
    Public familia As Integer
    ''' <summary>1 Numerário, 2 Multibanco, 3 Cartão de Crédito.</summary>
    Public Pagamento As Integer
    ''' <summary>True when the bill is a "Venda a Dinheiro".</summary>
    Public VD As Boolean

End Module
