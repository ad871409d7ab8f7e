''' <summary>
''' Janela da chave pendrive (comando VALNEROCHAVEX). O formulario original nao veio com o projeto:
''' o comando so o cria, mostra e fecha, e nada mais dele e usado.
''' </summary>
Public Class FormCHAVEX
    Inherits Form
End Class
