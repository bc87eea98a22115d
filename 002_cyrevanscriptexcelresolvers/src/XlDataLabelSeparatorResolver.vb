' Exposes XlDataLabelSeparator as a script element on an ExcelType subject, and returns a Result
' that holds only the type id ExcelXlDataLabelSeparatorType.Id. InitializeMetadata registers the
' one nested action. Its CanHandle accepts only accesses with no parameters, and its Execute
' builds the typed Result and stores it on the accessor. That type id is the subject
' xlDataLabelSeparatorDefaultResolver accepts, so
' excel.xldatalabelseparator.xldatalabelseparatordefault resolves here first and then to an
' integer there.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System.Windows.Automation
Imports cyrevan.script
Imports cyrevan.script.common.actions

''' <summary>
''' The Export attribute lets a MEF composition container find this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlDataLabelSeparatorResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        'actions

        Dim a As New action_noparam(ResolverActionAttributes.none)
        _actions.Add(a)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlDataLabelSeparator"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlDataLabelSeparatorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.xldatalabelseparator"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xldatalabelseparator"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes ExcelType.Id and then ExcelXlDataLabelSeparatorType.Id, the same pair that
            ' SubjectTypeIds and ResultTypeIds return, so the action and its resolver describe the
            ' same input and output.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDataLabelSeparatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                'validate this action can handle the current element
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            'Here you can handle the execution of the element.
            Dim result = New Result
            ' No value is set, only the type id, because later dotted lookups such as the
            ' separator default work from this type.
            result.TypeId = ExcelXlDataLabelSeparatorType.Id
            accessor.result = result
            ' The result is stored before resolved is set, so the accessor already holds the
            ' Result whenever the flag is True.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
