' Resolves the xlConditionValueNone constant on a condition-value-types subject into an integer
' built from xlConditionValueTypes.xlConditionValueNone. The subject id equals the result type of
' XlConditionValueTypesResolver, which chains this member to that element. The class is exported
' through MEF as an IElementResolver. A single parameterless action registered in
' InitializeMetadata produces the value.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConditionValueNoneResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' One action, two flags: Or combines FactoryProperty and InstanceProperty into its
            ' attribute value.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConditionValueNone"
            End Get
        End Property

        ''' <summary>
        ''' Even the None member resolves to an integer result rather than to an empty value.
        ''' </summary>
        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelXlConditionValueTypesType.Id
            End Get
        End Property

        ''' <summary>
        ''' Lowercase parent id plus member name; TypeId returns this same string.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.xlconditionvaluetypes.xlconditionvaluenone"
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
            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("noparam", attributes, ExcelXlConditionValueTypesType.Id, IntegerType.Id)
            End Sub

            ''' <summary>
            ''' The action declines whenever parameters are present, so only the bare member name
            ''' resolves.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The number is whatever the enum member holds; nothing from scope or context affects
            ''' it. Result is stored, then resolved is set, then the stored object is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConditionValueTypes.xlConditionValueNone)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
