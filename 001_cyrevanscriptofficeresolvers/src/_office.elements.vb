Imports System.ComponentModel.Composition
Imports cyrevan.script.common
