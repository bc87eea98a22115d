' Reads or assigns the TopBottom setting of a Top10 object, typing the value with the XlTopBottom
' wrapper. A single action is registered for the Top10 type id, and CanHandle accepts only that
' id. Execute either writes a new value and returns the Top10 subject, or reads the current value
' and wraps it as an XlTopBottom result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' TopBottom Resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class TopBottomResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' common actions ----------------------------------
        ' Top10 as subject
        Dim atop10_topbottom As New action_top10_topbottom(ResolverActionAttributes.None)
        _actions.Add(atop10_topbottom)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TopBottom"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTop10Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlTopBottomType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.topbottom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "topbottom"
        End Get
    End Property

    Public Class action_top10_topbottom
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, ExcelXlTopBottomType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken through AnyVal rather than StrVal and is left untyped.
                ' Whatever UndoubleQuotes returns goes to the property assignment as is, so any
                ' conversion happens in that assignment.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim subject = accessor.prev.result.Obj
                subject.TopBottom = value

                ' Returning the previous result keeps the chain on the Top10 object after the
                ' write, not on the value written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.TopBottom
                ' The read value is wrapped with the XlTopBottom type, so later steps see the type
                ' id declared in ResultTypeIds.
                accessor.result = ExcelXlTopBottomType.Result(result)
                accessor.resolved = True
            End If
            Return (accessor.result)
        End Function
    End Class
End Class
