' Lets script read and set the MajorUnitScale value of an Excel axis, through one resolver
' exported to MEF as an IElementResolver. The nested action accepts a previous result typed
' ExcelAxisType.Id. When the accessor is assigning, Execute writes the property and hands back the
' axis. Otherwise it reads the property and wraps it as an ExcelXlTimeUnitType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MajorUnitScaleResolver
    Inherits AbstractExcelResolver

    Public Class action_axis_majorunitscale
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, _
                        ExcelXlTimeUnitType.Id)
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

            If (accessor.isSettingValue) Then
                ' AnyVal is taken untyped and unquoted into a String. Conversion to the property's
                ' type is left to the late-bound assignment on the next lines.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim srcObj As Object = accessor.prev.result.Obj
                ' Resolved at run time on the Object-typed subject, so a missing member or a
                ' rejected value raises an exception here. When that happens, resolved is not set.
                srcObj.MajorUnitScale = val
                ' An assignment yields the axis itself rather than a time unit, so further
                ' elements continue on the same axis.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim srcObj As Object = accessor.prev.result.Obj
                Dim retVal As Object = srcObj.MajorUnitScale
                ' The read value is wrapped with ExcelXlTimeUnitType.Result so its type id agrees
                ' with ResultTypeIds.
                accessor.result = ExcelXlTimeUnitType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim axisAction As New action_axis_majorunitscale(ResolverActionAttributes.None)
        Me._actions.Add(axisAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MajorUnitScale"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTimeUnitType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.majorunitscale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "majorunitscale"
        End Get
    End Property

End Class
