' Exposes the ServerActions collection of an Excel range to scripts as a read-only element. Unlike
' the plain property resolvers, this class derives from AbstractExcelCollectionResolver, and it is
' exported through MEF as an IElementResolver. Its single action checks that the previous element
' is a range. The action then reads ServerActions from that range object and wraps it as an Excel
' actions result, which later chain steps can work on.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ServerActionsResolver : Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action, created with no attribute flags and placed in the inherited
        ' _actions list.
        Dim action1 As New action_range_serveractions(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Class action_range_serveractions : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelActionsType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for a subject whose type id is the range type; anything else yields
        ''' False.
        ''' </summary>
        Public Overrides Function [CanHandle](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelRangeType.Id Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This is a read-only path: isSettingValue is not checked, and the collection object
            ' is wrapped as an Excel actions result.
            Dim subObj = accessor.prev.result.Obj
            Dim repVal = subObj.ServerActions
            Dim result = ExcelActionsType.Result(repVal)

            ' Setting resolved alongside result marks this chain step complete before the result
            ' is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerActions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelActionsType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id, so the resolver's identity is fixed regardless of instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.serveractions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "serveractions"
        End Get
    End Property
End Class
