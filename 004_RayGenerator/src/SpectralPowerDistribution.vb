''' <summary>
''' A spectral power distribution: the global one and the queue of per-ray spectra held by
''' RayEngine (mSpectralPowerDistribution, mSPDQueue). Nothing reads its contents yet.
''' </summary>
Friend Class SpectralPowerDistribution
End Class
