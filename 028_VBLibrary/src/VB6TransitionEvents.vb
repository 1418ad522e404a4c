' A transition handler whose type and duration are ByRef, so a handler can change them.
Imports ActiveTransition

Public Delegate Sub VB6TransitionPrepareEventHandler(ByRef transitionType As Constants_TransitionType, ByRef duration As Int32, tagVariant As Object)
