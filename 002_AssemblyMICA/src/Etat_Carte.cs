/*
 * Card states, set by casting the first status byte from MICA's card-presence checks.
 */
namespace Assembly_MICA
{
  /// <summary>
  /// Values follow declaration order from 0 to 4, so reordering changes how each byte maps.
  /// </summary>
  public enum Etat_Carte 
  { 
    presente,
    identique,
    differente,
    absente,
    indefini,
  };
}
