Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported for MEF discovery. It exposes the worksheet function EVEN on the worksheet-function
''' object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EvenResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A public parameterless constructor lets MEF create this exported part without an importing
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds the one action this resolver offers, attaches its single declared parameter, and
    ''' registers it in the base class's _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_worksheetfunction_even = New action_worksheetfunction_even(Nothing)
        Dim prm As ElementResolverParameter
        ' One Double parameter, which Execute reads from param1.
        prm = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(prm)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Even"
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
    ''' Shared so the id can be read without an instance; TypeId returns the same value through the
    ''' override.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.even"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "even"
        End Get
    End Property

    ''' <summary>
    ''' The constructor passes ExcelWorksheetFunctionType.Id and DoubleType.Id as subject and result
    ''' types, the same pair the resolver reports in SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Public Class action_worksheetfunction_even
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only when the previous chain element resolved to a
        ''' worksheet-function object; accessor.prev and its result must be set before this is
        ''' called.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The worksheet-function object comes from the previous step's result, whose type id
            ' CanHandle checks.
            Dim excelObj = accessor.prev.result.Obj

            ' EVEN rounds away from zero to the next even integer: 1.5 gives 2, 3 gives 4, 2
            ' stays 2, and -1 gives -2.
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' The parsed argument goes straight to the object's Even method, and no range check or
            ' rounding happens here.
            Dim result = excelObj.Even(arg1)

            ' The result is wrapped as a Double to match ResultTypeIds.
            accessor.result = DoubleType.Result(result)
            ' Setting resolved marks the accessor as handled, and the wrapped value is both stored
            ' on the accessor and returned.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
