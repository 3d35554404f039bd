// GroupVerification.xaml.cs imports Torlatix.Multimedia.Imaging.Scalable and uses nothing from it; the namespace
// only has to exist.
namespace Torlatix.Multimedia.Imaging.Scalable
{
}
