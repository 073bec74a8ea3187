Namespace Localization
    Module StringTableOne2
        Friend Value As String = "AducPlusD - Módulos de desenvolvimento"
    End Module

    Module StringTableTwo2
        Friend Text01 As String = "Favor, especifique uma UO para criar o usuário."
        Friend Text02 As String = "Atualizar Subnets"
        Friend Text03 As String = "Criar Site"
        Friend Text04 As String = "E-mail:"
        Friend Text05 As String = "Erro:"
        ''' <summary>
        ''' This has the same text as Text05 but is its own field, so editing one leaves the other
        ''' unchanged. Text09 and Text10 work the same way.
        ''' </summary>
        Friend Text06 As String = "Erro:"
        Friend Text07 As String = "Funções"
        Friend Text08 As String = "Registros"
        Friend Text09 As String = "O usuário não foi criado porque nenhum container foi escolhido."
        Friend Text10 As String = "O usuário não foi criado porque nenhum container foi escolhido."
        ''' <summary>
        ''' The %s marker is not a String.Format placeholder, so String.Format leaves it in place.
        ''' Whatever shows this text must swap in the name itself.
        ''' </summary>
        Friend TextA As String = "'%s' não pôde ser resolvido no contexto."
        Friend TextB As String = "'E-mail' obrigatório."
        Friend TextC As String = "'Nome e Sobrenome' obrigatório."
        Friend TextD As String = "'Login do usuário' obrigatório."
        Friend TextE As String = "'Login' obrigatório."
        Friend TextF As String = "'Nome do computador' obrigatório."
        Friend TextG As String = "(i) Main Configuration"
        Friend TextH As String = "(i) Passwords 1/2"
        Friend TextI As String = "(i) Passwords 2/2"
        Friend TextCapA As String = "Solicitar permissão de administrador"
        Friend TextCapB As String = "Sites foram atualizadas com sucesso."
        Friend TextCapC As String = "Sites foi criado com sucesso."
        Friend TextCapD As String = "Sobrenome:"
        Friend TextCapE As String = "Sugestões de login"
        Friend TextCapF As String = "Todos os grupos"
        Friend TextCapG As String = "Todos os usuários"
        Friend TextCapH As String = "Usar assistente avançado"
        Friend TextCapI As String = "Nome de usuário:"
    End Module

    ''' <summary>
    ''' These fields are set when the module is first used, in the order they are written. A
    ''' DirectCast fails if a call returns something other than a String, and the whole module then
    ''' cannot be used.
    ''' </summary>
    Module StringTableThree
        Friend Text01 As String = DirectCast(StringTable.kcg(), String)
        Friend Text02 As String = DirectCast(StringTable.kch(), String)
        Friend Text03 As String = DirectCast(StringTable.kci(), String)
        Friend Text04 As String = DirectCast(StringTable.kcj(), String)
        Friend Text05 As String = DirectCast(StringTable.kck(), String)
        Friend Text06 As String = DirectCast(StringTable.kcl(), String)
        Friend Text07 As String = DirectCast(StringTable.kcm(), String)
        Friend Text08 As String = DirectCast(StringTable.kcn(), String)
        Friend Text09 As String = DirectCast(StringTable.kco(), String)
        Friend Text10 As String = DirectCast(StringTable.kcp(), String)
        Friend TextA As String = DirectCast(StringTable.kcq(), String)
        Friend TextCapA As String = DirectCast(StringTable.kcr(), String)
        Friend TextB As String = DirectCast(StringTable.kcs(), String)
        Friend TextCapB As String = DirectCast(StringTable.kct(), String)
        Friend TextC As String = DirectCast(StringTable.kcu(), String)
        Friend TextCapC As String = DirectCast(StringTable.kcv(), String)
        Friend TextD As String = DirectCast(StringTable.kcw(), String)
        Friend TextCapD As String = DirectCast(StringTable.kcx(), String)
        Friend TextE As String = DirectCast(StringTable.kcy(), String)
    End Module
End Namespace
