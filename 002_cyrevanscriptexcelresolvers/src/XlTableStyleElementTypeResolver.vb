' Builds the script element XlTableStyleElementType, which resolves on an Excel subject and yields
' a value of type ExcelXlTableStyleElementTypeType. The MEF Export attribute makes it discoverable
' as an IElementResolver. InitializeMetadata adds one nested action. That action's CanHandle
' accepts only parameterless access, and its Execute builds the result. The returned Result
' carries a type id but no value. The member resolvers below name that same id as their
' SubjectTypeIds, so they resolve on what this resolver produces.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

' XlTableStyleElementType.noparam() --> ExcelXlTableStyleElementTypeType
<Export(GetType(IElementResolver))>
Public Class XlTableStyleElementTypeResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with ResolverActionAttributes.None, while every member constant resolver in
        ' this document registers its action with Static.
        Dim action = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlTableStyleElementType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    'with being a member of excelType
    Public Shared ReadOnly Property Id As String
        Get
            ' The member resolvers build their Ids by appending a lowercased member name to this
            ' string, for example "excel.xltablestyleelementtype.xlrowstripe1".
            Return "excel.xltablestyleelementtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xltablestyleelementtype"
        End Get
    End Property

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The ids passed here match what SubjectTypeIds and ResultTypeIds report, so the
            ' action and its resolver describe the same subject and result.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlTableStyleElementTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result gets only a TypeId and no payload, so it acts as a typed marker for the
            ' member constants to resolve against.
            Dim expando As New Result
            expando.TypeId = ExcelXlTableStyleElementTypeType.Id
            'result
            accessor.result = expando
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
