' Gives the main window form two WithEvents fields that hold instances of the two secondary forms.
Imports OmniaIS
Imports IS_OmniaISBase.RTF
Imports IS_OmniaISBase.Utility
Imports IS_OmniaISBase.Utility.Objects
Imports IS_OmniaISBase.CalcSez
Imports IS_OmniaISBase.DB
Imports IS_OmniaISBase.DB.Z
Imports IS_OmniaISBase.Base.Objects

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    'mie form
    Private WithEvents m_of_tpa As FormTipoPalo
    ''' <summary>
    ''' WithEvents lets Handles methods in this class react to this form's events after the field is
    ''' assigned.
    ''' </summary>
    Private WithEvents m_of_sez As FormSezioni
End Class
