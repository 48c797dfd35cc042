' Declares the COM contract a host uses to drive this component: an initializer taking two path
' strings, parameterless operations, operations keyed by Double identifiers, two String-returning
' checks and a Boolean-returning delete.
Imports System.Runtime.InteropServices

''' <summary>
''' The fixed GUID identifies the interface to COM clients, and the dual type lets them call it
''' either early-bound through the vtable or late-bound through IDispatch.
''' </summary>
<Guid("04F0C9F6-15C8-4969-AB86-C8F9CCCE3792")> <InterfaceType(ComInterfaceType.InterfaceIsDual)> Public Interface IInit_driver
    Sub Initialize(ByVal appPath As String, ByVal impostaDatFullPath As String)

    Sub Test()
    Sub Config()
    Sub Invia()
    Sub Ricevi()

    Sub RiceviPratica(ByVal praticaEserviceId As Double)
    Sub RiceviCliente(ByVal clienteEserviceId As Double)
    Sub InviaPratica(ByVal praticaId As Double)
    Sub InviaCliente(ByVal clienteId As Double)

    Sub InviaRicevi()

    Function CheckPratica(ByVal numeroPratica As Double) As String
    Function CheckCliente(ByVal codiceCliente As Double) As String
    Function EliminaPratica(ByVal praticaId As Double) As Boolean
End Interface
