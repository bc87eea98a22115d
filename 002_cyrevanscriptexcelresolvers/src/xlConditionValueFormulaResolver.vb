' Resolves the xlConditionValueFormula constant on a condition-value-types subject into an integer
' built from xlConditionValueTypes.xlConditionValueFormula. Its subject type is the result type of
' XlConditionValueTypesResolver, so a script reaches it through that element. MEF finds the class
' via its IElementResolver export. InitializeMetadata registers the single parameterless action
' that produces the value.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConditionValueFormulaResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' FactoryProperty Or InstanceProperty gives the one action both flags at once.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConditionValueFormula"
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        ''' <summary>
        ''' Must equal the result type of XlConditionValueTypesResolver for this member to hang off
        ''' that element.
        ''' </summary>
        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelXlConditionValueTypesType.Id
            End Get
        End Property

        ''' <summary>
        ''' The parent id excel.xlconditionvaluetypes followed by the lowercase member name, the
        ''' pattern every condition-value member here uses.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.xlconditionvaluetypes.xlconditionvalueformula"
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
            ''' Only parameterless access is accepted; the decision does not look at scope or
            ''' context.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The integer follows the enum's own definition; storing the result before setting
            ''' resolved keeps the accessor consistent when it is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConditionValueTypes.xlConditionValueFormula)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
