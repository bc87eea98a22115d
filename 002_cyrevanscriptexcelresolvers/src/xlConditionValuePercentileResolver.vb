' Resolves the xlConditionValuePercentile constant on a condition-value-types subject into an
' integer built from xlConditionValueTypes.xlConditionValuePercentile. Its subject type is the
' result type of XlConditionValueTypesResolver, so the constant is reached through that element.
' MEF finds the class through its IElementResolver export. The only action, added in
' InitializeMetadata, takes no parameters and sets the result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConditionValuePercentileResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' Or merges FactoryProperty and InstanceProperty so this one action carries both.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConditionValuePercentile"
            End Get
        End Property

        ''' <summary>
        ''' The constant is surfaced as a plain integer, not as the enum type.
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

        Public Shared ReadOnly Property Id() As String
            Get
                ' Differs from the Percent member's id only in its last segment; TypeId returns
                ' this string.
                Return "excel.xlconditionvaluetypes.xlconditionvaluepercentile"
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
            ''' Only parameterless access is accepted, so xlConditionValuePercentile with arguments
            ''' is left to other actions.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' No input is read, since the value comes from the enum member. The accessor's result
            ''' is set, then resolved, and the stored object is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConditionValueTypes.xlConditionValuePercentile)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
