/*
 * Extension methods that turn a page rotation by a quarter turn in either direction, wrapping
 * through the four values so that four calls in the same direction return the starting value; for
 * example, Degree270 turned clockwise gives None.
 */
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.TaskView
{
  public static class DocumentPageRotationExtensions
  {
    public static DocumentPageRotation RotateClockwise( this DocumentPageRotation rotation )
    {
      switch ( rotation )
      {
        case DocumentPageRotation.None:
          return DocumentPageRotation.Degree90;
        case DocumentPageRotation.Degree90:
          return DocumentPageRotation.Degree180;
        case DocumentPageRotation.Degree180:
          return DocumentPageRotation.Degree270;
        case DocumentPageRotation.Degree270:
          return DocumentPageRotation.None;
        default:
          // A value outside the four known rotations is reported through ArgumentValid(false); if
          // that call returns, None is the result.
          WebStations.Verification.Assertions.ArgumentValid( false );
          return DocumentPageRotation.None;
      }
    }

    public static DocumentPageRotation RotateCounterclockwise( this DocumentPageRotation rotation )
    {
      switch ( rotation )
      {
        case DocumentPageRotation.None:
          return DocumentPageRotation.Degree270;
        case DocumentPageRotation.Degree90:
          return DocumentPageRotation.None;
        case DocumentPageRotation.Degree180:
          return DocumentPageRotation.Degree90;
        case DocumentPageRotation.Degree270:
          return DocumentPageRotation.Degree180;
        default:
          // Unknown values get the same fallback as in RotateClockwise.
          WebStations.Verification.Assertions.ArgumentValid( false );
          return DocumentPageRotation.None;
      }
    }
  }
}
