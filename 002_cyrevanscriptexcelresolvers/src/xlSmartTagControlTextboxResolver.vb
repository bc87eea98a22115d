' Adds the constant xlSmartTagControlTextbox, reached through an ExcelXlSmartTagControlTypeType
' subject, which evaluates to the integer 10. MEF discovers the class through its IElementResolver
' export. InitializeMetadata registers one action, which the host drives in order: CanHandle
' confirms a parameterless access, then Execute creates the integer result, stores it on the
' accessor and flags the access resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlSmartTagControlTextboxResolver
    Inherits AbstractExcelResolver
    
    ''' <summary>
    ''' One action with the Top flag, as for the other constant resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' actions
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Top)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSmartTagControlTextbox"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject is the marker type that XlSmartTagControlTypeResolver produces.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlSmartTagControlTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlsmarttagcontroltype.xlsmarttagcontroltextbox"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        ' .xlSmartTagControlTextbox
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSmartTagControlTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Returns True only when there are no parameters; any other access is declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
        ''' <summary>
        ''' IntegerType.Result(10) becomes the accessor's result, resolved is set, and the stored
        ''' result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result = IntegerType.Result(10)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
