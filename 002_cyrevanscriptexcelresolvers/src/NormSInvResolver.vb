Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exposes the worksheet NormSInv function, the inverse of NormSDist. NormSInv(0.975) gives
''' about 1.96, and NormSInv(0.5) gives 0.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NormSInvResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers exactly one action, taking one double parameter, in the inherited _actions list; a
    ''' further overload would need its own action added here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_worksheetfunction_normsinv = New action_worksheetfunction_normsinv(0)
        Dim param As ElementResolverParameter = Nothing
        ' The single argument is a probability; no mean or deviation is taken.
        param = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(param)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NormSInv"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can look up the id without an instance; TypeId simply returns it, keeping
    ''' both in step.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.normsinv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "normsinv"
        End Get
    End Property
    ''' <summary>
    ''' Calls NormSInv on the worksheet function object that the preceding element in the chain
    ''' resolved to.
    ''' </summary>
    Public Class action_worksheetfunction_normsinv
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the same "worksheetfunction" action name and the same subject and result type
            ' ids that the enclosing resolver reports.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the previous element's result carries the worksheet function type
        ''' id, and False for any other type.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev

            If prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Takes the object from the previous element's result, which CanHandle has already
            ' type-checked.
            Dim subject = accessor.prev.result.Obj
            ' The parsed argument is passed to the call without any range check here.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Excel rejects a probability of 0 or less, or 1 or more, and the late-bound call
            ' then throws.
            Dim result = subject.NormSInv(param1)
            ' Wrapped as a double to match ResultTypeIds.
            accessor.result = DoubleType.Result(result)
            ' Setting resolved after storing the result keeps the accessor consistent, and the
            ' method returns the same stored value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
