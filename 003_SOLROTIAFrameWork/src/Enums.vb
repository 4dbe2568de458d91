Public Enum SwxVersions

    None

    ''' <summary>
    ''' Values rise by one from 9, so the last member is 33; inserting a member shifts every later
    ''' value.
    ''' </summary>
    SolidWorks2001 = 9
    SolidWorks2002
    SolidWorks2003
    SolidWorks2004
    SolidWorks2005
    SolidWorks2006
    SolidWorks2007
    SolidWorks2008
    SolidWorks2009
    SolidWorks2010
    SolidWorks2011
    SolidWorks2012
    SolidWorks2013
    SolidWorks2014
    SolidWorks2015
    SolidWorks2016
    SolidWorks2017
    SolidWorks2018
    SolidWorks2019
    SolidWorks2020
    SolidWorks2021
    SolidWorks2022
    SolidWorks2023
    SolidWorks2024
    SolidWorks2025

End Enum

Public Enum VersionNumberValidationStates

    None

    IsGreaterVersion
    IsSmallerVersion
    IsAcceptedVersion
    IsAcceptedBetaVersion

End Enum

''' <summary>
''' What an add-in's enable method answers SolidWorks: the item deselected and disabled, or
''' deselected and enabled.
''' </summary>
Public Enum VisStates

    Disabled = 0
    Enabled = 1

End Enum
