Public Enum SwxVersions

    None

    ''' <summary>
    ''' Values rise by one from 9, so the last member is 29; inserting a member shifts every later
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

End Enum

Public Enum VersionNumberValidationStates

    None

    IsGreaterVersion
    IsSmallerVersion
    IsAcceptedVersion
    IsAcceptedBetaVersion

End Enum
