// PageImage and PageImageCollection live in the Verification sub-namespace (Verification/PageImageCollection.cs),
// which their callers do not import.
global using Torlatix.WelleLia.WebStations.DataVerification.Verification;
