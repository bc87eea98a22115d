' Reads or writes the UseLongFileNames flag on Excel default web options and on web options
' objects. InitializeMetadata adds one action for each subject type, and CanHandle picks by the
' previous element's result type id. On a write, Execute strips quotes from the script's Boolean
' value and assigns it by late binding, leaving the subject object as the result. On a read, it
' wraps the current value as a Boolean. Either way the accessor is marked resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class UseLongFileNamesResolver
    Inherits AbstractExcelResolver

    ' metadata part


    Protected Overrides Sub InitializeMetadata()

        Dim action_defaultweboptions_uselongfilenames As New action_defaultweboptions_uselongfilenames(ResolverActionAttributes.None)
        _actions.Add(action_defaultweboptions_uselongfilenames)

        Dim action_weboptions_uselongfilenames As New action_weboptions_uselongfilenames(ResolverActionAttributes.None)
        _actions.Add(action_weboptions_uselongfilenames)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UseLongFileNames"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Both subject type ids joined by a comma, one for each registered action.
            Return ExcelDefaultWebOptionsType.Id & "," & ExcelWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.uselongfilenames"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "uselongfilenames"
        End Get
    End Property


    ' action part

    Public Class action_defaultweboptions_uselongfilenames
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Branch chosen by isSettingValue: true means the script is assigning to the property.
            If (accessor.isSettingValue) Then

                ' The quoted Boolean text from the script is unquoted and held as a String; the
                ' late-bound assignment handles the conversion at run time.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim __target As Object = accessor.prev.result.Obj

                __target.UseLongFileNames = val

                ' A write returns the previous result unchanged, keeping the default web options
                ' object as the chain's current value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim __target As Object = accessor.prev.result.Obj

                Dim __result As Object = __target.UseLongFileNames()

                ' A read wraps the property's current value as a Boolean result.
                accessor.result = BooleanType.Result(__result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_weboptions_uselongfilenames
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, BooleanType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Identical logic to the default web options action, against a web options object.
            If (accessor.isSettingValue) Then

                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim __target As Object = accessor.prev.result.Obj

                __target.UseLongFileNames = val

                ' The web options object stays the result after a write, as in the other action.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim __target As Object = accessor.prev.result.Obj

                Dim __result As Object = __target.UseLongFileNames()

                accessor.result = BooleanType.Result(__result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


End Class
