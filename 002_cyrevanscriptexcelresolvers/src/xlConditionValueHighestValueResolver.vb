' Resolves the xlConditionValueHighestValue constant on a condition-value-types subject into an
' integer built from xlConditionValueTypes.xlConditionValueHighestValue. The subject id matches
' the result of XlConditionValueTypesResolver, which chains the two. The class is exported to MEF
' as an IElementResolver. Its lone no-parameter action, registered in InitializeMetadata, does all
' the work.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConditionValueHighestValueResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' Or merges the two flags into the single attribute value this action holds.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConditionValueHighestValue"
            End Get
        End Property

        ''' <summary>
        ''' The result is exposed as an integer, not as the enum type.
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
        ''' This string must stay equal to what TypeId returns, since TypeId simply forwards to it.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.xlconditionvaluetypes.xlconditionvaluehighestvalue"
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
            ''' Has0Params alone decides, so any supplied argument makes this action decline.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' No input is read. The value is fixed by the enum member, the accessor receives it
            ''' and is marked resolved, in that order, and the stored object is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConditionValueTypes.xlConditionValueHighestValue)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
