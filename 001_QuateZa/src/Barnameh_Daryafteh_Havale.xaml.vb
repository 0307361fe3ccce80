''' <summary>
''' Declares an empty class with no fields, methods or event handlers.
''' </summary>
Class Barnameh_Daryafteh_Havale

End Class
