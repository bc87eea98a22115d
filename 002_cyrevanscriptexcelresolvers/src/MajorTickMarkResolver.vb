' Lets script read and set the MajorTickMark value of an Excel axis, through one resolver exported
' to MEF as an IElementResolver. The nested action accepts a previous result typed
' ExcelAxisType.Id. When the accessor is assigning, Execute writes the property and returns the
' axis so the chain stays on it. Otherwise it reads the property and wraps it as an
' ExcelXlTickMarkType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MajorTickMarkResolver
    Inherits AbstractExcelResolver

    Public Class action_axis_majortickmark
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, _
                        ExcelXlTickMarkType.Id)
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
                ' AnyVal is used rather than a typed accessor. After UndoubleQuotes the value is a
                ' String, and the late-bound assignment leaves any conversion to the property's
                ' type to run time.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim srcObj As Object = accessor.prev.result.Obj
                ' The member is found at run time on the Object-typed subject, so an object
                ' without MajorTickMark fails here.
                srcObj.MajorTickMark = val
                ' Returning the previous result keeps the axis as the chain's current object after
                ' an assignment, whereas a read yields the tick-mark type.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim srcObj As Object = accessor.prev.result.Obj
                Dim retVal As Object = srcObj.MajorTickMark
                ' ExcelXlTickMarkType.Result wraps the raw value so its type id agrees with the id
                ' declared in the constructor and in ResultTypeIds.
                accessor.result = ExcelXlTickMarkType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim axisAction As New action_axis_majortickmark(ResolverActionAttributes.None)
        Me._actions.Add(axisAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MajorTickMark"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTickMarkType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.majortickmark"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "majortickmark"
        End Get
    End Property

End Class
