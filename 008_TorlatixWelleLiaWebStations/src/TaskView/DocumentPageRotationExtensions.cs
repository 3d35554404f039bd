using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public static class DocumentPageRotationExtensions
	{
		/// <summary>
		/// Returns a new value of the specified rotation after clockwise 90-degree rotation.
		/// </summary>
		public static DocumentPageRotation RotateClockwise(this DocumentPageRotation rotation)
		{
			switch (rotation)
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
					// An undefined enum value fails the assertion; None is returned when the
					// assertion does not throw.
					Assertions.ArgumentValid(false);
					return DocumentPageRotation.None;
			}
		}

		/// <summary>
		/// Returns a new value of the specified rotation after counterclockwise 90-degree rotation.
		/// </summary>
		public static DocumentPageRotation RotateCounterclockwise(this DocumentPageRotation rotation)
		{
			switch (rotation)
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
					Assertions.ArgumentValid(false);
					return DocumentPageRotation.None;
			}
		}
	}
}
