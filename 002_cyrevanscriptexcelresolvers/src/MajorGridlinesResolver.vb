' Gives script read-only access to the MajorGridlines object of an Excel axis, through a resolver
' exported to MEF as an IElementResolver. Its single action accepts a previous result typed
' ExcelAxisType.Id. It reads the property by late binding and wraps the returned object as an
' ExcelGridlinesType result, so later elements in the chain work on the gridlines.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MajorGridlinesResolver
    Inherits AbstractExcelResolver

    Public Class action_axis_majorgridlines
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared result is the gridlines type, which is the same id that ResultTypeIds
            ' reports and that Execute wraps.
            MyBase.New("axis", attributes, ExcelAxisType.Id, _
                        ExcelGridlinesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Execute has no isSettingValue branch, so every call reads the property, even when
            ' the accessor is assigning. MajorGridlines is looked up at run time on the
            ' Object-typed subject.
            Dim srcObj As Object = accessor.prev.result.Obj
            Dim retVal As Object = srcObj.MajorGridlines
            ' The wrapped result carries ExcelGridlinesType.Id, so the next element in the chain
            ' is matched against the gridlines type instead of the axis.
            accessor.result = ExcelGridlinesType.Result(retVal)
            ' resolved is set before returning, marking the element as handled.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim axisAction As New action_axis_majorgridlines(ResolverActionAttributes.None)
        Me._actions.Add(axisAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MajorGridlines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelGridlinesType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.majorgridlines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "majorgridlines"
        End Get
    End Property

End Class
