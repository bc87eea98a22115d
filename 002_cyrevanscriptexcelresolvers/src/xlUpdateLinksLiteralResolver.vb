' Defines two MEF-exported member resolvers for the update-links type. Each accepts only a
' zero-parameter reference whose subject is ExcelXlUpdateLinksType and resolves it to a fixed
' integer. The Id strings extend "excel.xlupdatelinks." with the lower-cased member name. Both
' register their single action with the Convertaion attribute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Member resolver for xlUpdateLinksAlways. Its subject type, ExcelXlUpdateLinksType, is also
''' passed as the action's subject id and must stay in step with it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUpdateLinksAlwaysResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUpdateLinksAlways"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlUpdateLinksType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlupdatelinks.xlupdatelinksalways"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlUpdateLinksType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any reference carrying parameters is refused, so only the bare name resolves.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, xlUpdateLinksAlways with no arguments resolves to an integer result of
            ' 3, which is stored on the accessor and flagged resolved.
            Dim res As Result = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlUpdateLinksNever; it differs from the Always resolver only in Name, Id and
''' the returned constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUpdateLinksNeverResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUpdateLinksNever"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlUpdateLinksType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlupdatelinks.xlupdatelinksnever"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlUpdateLinksType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A zero-argument xlUpdateLinksNever reference resolves to 2, one below the Always
            ' value.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
