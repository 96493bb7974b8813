Imports System.ComponentModel

Namespace Utility
	Public MustInherit Class NotifyPropertyChangedBase
		Implements INotifyPropertyChanged

		Protected Sub New()
		End Sub

		''' <summary>
		''' True se lo stato del MyClasse è stato modificato
		''' </summary>
		Public Property IsChanged As Boolean


#Region " INotifyPropertyChanged "

		' INotifyPropertyChanged methods
		Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region


		' Only updates the value if the new value is different from the value already in the property.  
		' Otherwise, there is a problem communicating between the binding sources.
		Protected Function CheckPropertyChanged(Of T)(ByVal propertyName As String, ByRef oldValue As T, ByRef newValue As T) As Boolean
			' Equals is used for non-null values, so reference types compare through their own
			' Equals override.
			If oldValue Is Nothing And newValue Is Nothing Then  ' Both values are null, so they are equal.
				Return False
			ElseIf (oldValue Is Nothing And newValue IsNot Nothing) OrElse Not oldValue.Equals(newValue) Then   ' One value is null or the values are not the same, so they are not equal.
				' The backing field is updated through ByRef before the event is raised, so
				' handlers read the new value.
				oldValue = newValue
				FirePropertyChanged(propertyName)
				' Set only after the event fires, so handlers still see the earlier IsChanged.
				' Nothing in this class resets it.
				Me.IsChanged = True
				Return True
			Else  ' The values are the same, so we don't need to update the value or notify that a change occured.
				Return False
			End If
		End Function

		Protected Sub FirePropertyChanged(ByVal propertyName As String)
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

		''' <summary>
		''' Calls to this method are dropped from builds compiled without the DEBUG symbol.
		''' </summary>
		<Diagnostics.Conditional("DEBUG")>
		Private Sub CheckPropertyName(ByVal propertyName As String)
			Dim descriptor As PropertyDescriptor = TypeDescriptor.GetProperties(Me)(propertyName)
			If descriptor Is Nothing Then Throw New InvalidOperationException(String.Format("The property with the propertyName '{0}' doesn't exist.", propertyName))
		End Sub

	End Class
End Namespace
