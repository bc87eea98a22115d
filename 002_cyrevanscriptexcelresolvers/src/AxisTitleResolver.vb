' Gives scripts access to the AxisTitle object of a chart axis. The single registered action
' accepts a step only when the previous result is an axis. It reads AxisTitle late-bound from the
' COM object and wraps it with the axis-title type id, which is the type the following step in the
' chain sees.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.interop.excel

<Export(GetType(IElementResolver))> _
Public Class AxisTitleResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a As action_axis_axistitle = New action_axis_axistitle(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AxisTitle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelAxisTitleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.axistitle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "axistitle"
        End Get
    End Property

    Public Class action_axis_axistitle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is the axis-title type rather than a scalar, so the value returned
            ' is an object that further steps can act on.
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelAxisTitleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision depends only on the previous result's type tag.
            If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' There is no assignment path, so the title object is read and returned even when
        ''' isSettingValue is set.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim ar As Object = o.AxisTitle
            ' Wrapping tags the raw COM object with the axis-title type id, and later steps match
            ' on that id.
            accessor.result = ExcelAxisTitleType.Result(ar)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
