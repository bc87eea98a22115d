' Makes XlDataLabelsType a script element on an ExcelType subject. Accessed without parameters, it
' yields an empty Result tagged ExcelXlDataLabelsTypeType.Id. That tag is the SubjectTypeIds of
' the xlDataLabelsShow* resolvers, so excel.xldatalabelstype.xldatalabelsshowvalue resolves here
' first and then to the integer 2 there. The properties only describe the element. The action
' registered in InitializeMetadata checks the access and produces the Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System.Windows.Automation
Imports cyrevan.script
Imports cyrevan.script.common.actions

<Export(GetType(IElementResolver))> _
Public Class XlDataLabelsTypeResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        'actions

        Dim a As New action_noparam(ResolverActionAttributes.none)
        _actions.Add(a)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlDataLabelsType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The output type here is the input type of every xlDataLabelsShow* resolver.
            Return ExcelXlDataLabelsTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.xldatalabelstype"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' It uses its own image key rather than the shared "constant" one.
            Return "xldatalabelstype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDataLabelsTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a parameterless access is handled.
            If accessor.Has0Params Then
                'validate this action can handle the current element
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            'Here you can handle the execution of the element.
            Dim result = New Result
            ' Only the type id is set, because the child constants need the type and not a value.
            result.TypeId = ExcelXlDataLabelsTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
