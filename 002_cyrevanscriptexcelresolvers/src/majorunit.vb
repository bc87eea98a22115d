' Defines two resolvers for Excel axes, each exported separately to MEF as an IElementResolver:
' one for the MajorUnitIsAuto flag and one for the MajorUnit number. Both follow the same pattern,
' with a single nested action that accepts a previous result typed ExcelAxisType.Id. When the
' accessor is assigning, Execute writes the property by late binding and returns the axis.
' Otherwise it reads the property and wraps it as a Boolean or Double result. The flag's value is
' unquoted and passed as a String, while the unit is read directly as a Double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MajorUnitIsAutoResolver
    Inherits AbstractExcelResolver

    Public Class action_axis_majorunitisauto
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the axis as subject and Boolean as the result. These are the same ids used
            ' by CanHandle and by the read branch.
            MyBase.New("axis", attributes, ExcelAxisType.Id, _
                        BooleanType.Id)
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
                ' The flag is unquoted and stays a String, and the late-bound assignment leaves
                ' its conversion to run time.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim srcObj As Object = accessor.prev.result.Obj
                ' Looked up at run time on the Object-typed axis, so a missing member fails here
                ' rather than at compile time.
                srcObj.MajorUnitIsAuto = val
                ' An assignment yields the axis, not a Boolean, so the chain continues on the same
                ' axis.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim srcObj As Object = accessor.prev.result.Obj
                Dim retVal As Object = srcObj.MajorUnitIsAuto
                ' Wrapped with BooleanType.Result so the type id agrees with ResultTypeIds.
                accessor.result = BooleanType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim axisAction As New action_axis_majorunitisauto(ResolverActionAttributes.None)
        Me._actions.Add(axisAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MajorUnitIsAuto"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.majorunitisauto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "majorunitisauto"
        End Get
    End Property

End Class

''' <summary>
''' Second resolver in this file, with its own Export attribute, Id and metadata. It shares no
''' fields or state with MajorUnitIsAutoResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MajorUnitResolver
    Inherits AbstractExcelResolver

    Public Class action_axis_majorunit
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares Double as the result type. Execute produces that type on a read, and
            ' ResultTypeIds reports it.
            MyBase.New("axis", attributes, ExcelAxisType.Id, _
                        DoubleType.Id)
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
                ' DoubleVal is read and carried as a Double to the late-bound assignment.
                Dim val As Double = accessor.value.DoubleVal
                Dim srcObj As Object = accessor.prev.result.Obj
                srcObj.MajorUnit = val
                ' As with the flag, an assignment returns the axis itself rather than a Double.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim srcObj As Object = accessor.prev.result.Obj
                Dim retVal As Object = srcObj.MajorUnit
                ' DoubleType.Result wraps the raw value so its type id matches DoubleType.Id.
                accessor.result = DoubleType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim axisAction As New action_axis_majorunit(ResolverActionAttributes.None)
        Me._actions.Add(axisAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MajorUnit"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' The two resolvers in this file use distinct Id, Name and ImageKeys values, so each has its
    ''' own identity.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.majorunit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "majorunit"
        End Get
    End Property

End Class
